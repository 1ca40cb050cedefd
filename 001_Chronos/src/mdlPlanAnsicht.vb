''' <summary>
''' Was Dienstplan (frmDienstplanV2) und Urlaubsplan (frmUrlaubsplan) teilen: den gezeigten Zeitraum
''' blättern und beschriften, die Liste der Sortierungen füllen.
''' </summary>
Friend Module mdlPlanAnsicht

    ''' <summary>
    ''' Die KW-Knöpfe (cmd…KWBack / cmd…KWForward) blättern um eine Einheit: "Stunde" eine Woche,
    ''' "Tag" einen Monat, "Woche" ein Jahr. Danach wird lblKW beschriftet und das Ende des Zeitraums
    ''' aus dem Beginn neu bestimmt. Neu laden muss das Formular selbst.
    ''' </summary>
    Friend Sub ChangeShownTimePeriod(ByVal sender As Object, cbUnit As ComboBox, tsdpPeriod As DRATEREX.DateRangeSelectorItem, lblKW As ToolStripLabel)

        If TypeOf sender Is ToolStripButton Then
            Dim btn = CType(sender, ToolStripButton)

            If btn.Name Like "cmd*KWBack" OrElse btn.Name Like "cmd*KWForward" Then
                Dim AddPerSearch As Integer = 1
                If btn.Name.EndsWith("Back") Then AddPerSearch = -1

                Select Case cbUnit.Text
                    Case "Stunde"
                        tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate.ToStartOfWeek.AddDays(7 * AddPerSearch)
                    Case "Tag"
                        ' Day mode steps by whole months. From the 15th, back goes to the 1st
                        ' of the same month and forward to the 1st of the next. From the 1st,
                        ' it moves a full month.
                        If tsdpPeriod.Selector.StartDate.Day = 1 Then
                            tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate.AddMonths(1 * AddPerSearch)
                        Else
                            tsdpPeriod.Selector.StartDate = DateSerial(tsdpPeriod.Selector.StartDate.Year, tsdpPeriod.Selector.StartDate.Month, 1)
                            If AddPerSearch = 1 Then
                                tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate.AddMonths(1)
                            End If
                        End If
                    Case "Woche"
                        ' Week mode does the same by year: it snaps to the first of January or
                        ' moves a full year.
                        If tsdpPeriod.Selector.StartDate.ToWeekNumber = 1 OrElse (tsdpPeriod.Selector.StartDate.Day = 1 AndAlso tsdpPeriod.Selector.StartDate.Month = 1) Then
                            tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate.AddYears(1 * AddPerSearch)
                        Else
                            tsdpPeriod.Selector.StartDate = DateSerial(tsdpPeriod.Selector.StartDate.Year, 1, 1)
                            If AddPerSearch = 1 Then tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate.AddYears(1)

                        End If
                End Select
            End If
        End If

        Select Case cbUnit.Text
            Case "Stunde"
                lblKW.Text = "KW " & tsdpPeriod.Selector.StartDate.ToWeekNumber
            Case "Tag"
                If tsdpPeriod.Selector.StartDate.Month <> tsdpPeriod.Selector.EndDate.Month Then
                    lblKW.Text = DateAndTime.MonthName(tsdpPeriod.Selector.StartDate.Month) & "/" &
                                  DateAndTime.MonthName(tsdpPeriod.Selector.EndDate.Month)
                Else
                    lblKW.Text = DateAndTime.MonthName(tsdpPeriod.Selector.StartDate.Month) & ", " & tsdpPeriod.Selector.StartDate.Year
                End If
            Case "Woche"
                If tsdpPeriod.Selector.StartDate.Year <> tsdpPeriod.Selector.EndDate.Year Then
                    lblKW.Text = "Jahr " & tsdpPeriod.Selector.StartDate.Year & "/" & tsdpPeriod.Selector.EndDate.Year
                Else
                    lblKW.Text = "Jahr " & tsdpPeriod.Selector.StartDate.Year
                End If
        End Select

        tsdpPeriod.Selector.StartDate = tsdpPeriod.Selector.StartDate
    End Sub

    ''' <summary>
    ''' Füllt cb mit den Werten des Enums von sortEnum (Beschreibung angezeigt, Wert als ID) und
    ''' wählt selectedValue, die gespeicherte Sortierung.
    ''' </summary>
    Friend Function FillCB_Sort(ByRef cb As ComboBox, sortEnum As [Enum], selectedValue As Integer) As DataTable

        Dim DT As DataTable = Base.Extensions.EnumExtensions.ToDataTable(sortEnum)
        With cb
            .DisplayMember = "Desc"
            .ValueMember = "ID"
            .DataSource = DT
            .SelectedValue = selectedValue
        End With

        Return DT
    End Function

End Module
