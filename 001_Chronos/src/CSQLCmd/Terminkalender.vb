' Holds MySQL script texts for calendar items (cal_item) as shared read-only strings that callers
' run as commands. Each script opens with SET statements that copy positional ? parameters into
' session variables, so a caller must supply values in the order of those SET lines. The part
' after the header marker line then uses only the variables. Four scripts select or delete items,
' and the fifth inserts or updates one.
Namespace CSQLCmd
Friend Class Terminkalender
    ''' <summary>
    ''' Takes one parameter, an employee ID, and looks up that employee's FirmengruppeID through
    ''' mitarbeiter and firma. If no employee matches, SELECT INTO leaves the variable at the preset
    ''' 0, so the query filters on group 0. Items are joined through their last editor, so an item
    ''' whose editor row or firma row is missing is left out.
    ''' </summary>
    Public Shared ReadOnly GetItems As String = vbCrLf &
vbCrLf &
"SET @MitarbeiterID=?;" & vbCrLf &
vbCrLf &
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbCrLf &
vbCrLf &
"#Ermittle FirmengruppenID des Mitarbeiters" & vbCrLf &
"SET @FirmengruppeID=0;" & vbCrLf &
"SELECT" & vbCrLf &
"      FirmengruppeID INTO @FirmengruppeID" & vbCrLf &
"FROM mitarbeiter AS m" & vbCrLf &
"JOIN firma AS f ON f.id=m.firmaid" & vbCrLf &
"WHERE m.id=@mitarbeiterid;" & vbCrLf &
vbCrLf &
"#Zeite alle Termine der Firmengruppe an" & vbCrLf &
"SELECT" & vbCrLf &
"    ci.ID," & vbCrLf &
"    StartTime," & vbCrLf &
"    EndTime," & vbCrLf &
"    ARGB," & vbCrLf &
"    Subject," & vbCrLf &
"    PatternStyle," & vbCrLf &
"    PatternARGB," & vbCrLf &
"    LastEditor_MitarbeiterID," & vbCrLf &
"    CONCAT(m.Vorname,' ',m.Nachname) AS LastEditor_Name," & vbCrLf &
"    Body," & vbCrLf &
"    ci.DateUpdate" & vbCrLf &
"FROM cal_item AS ci" & vbCrLf &
"JOIN mitarbeiter AS m ON LastEditor_MitarbeiterID=m.id" & vbCrLf &
"JOIN firma as f ON m.firmaid=f.id" & vbCrLf &
"WHERE f.firmengruppeid=@FirmengruppeID;" & vbCrLf &
vbCrLf &
";" & vbCrLf &
vbCrLf &
"        "

    ''' <summary>
    ''' Does the same as GetItems but takes the FirmengruppeID directly, which skips the employee
    ''' lookup.
    ''' </summary>
    Public Shared ReadOnly GetItemsByFG As String = vbCrLf &
vbCrLf &
vbCrLf &
"SET @FirmengruppeID=?;" & vbCrLf &
vbCrLf &
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbCrLf &
vbCrLf &
"#Zeite alle Termine der Firmengruppe an" & vbCrLf &
"SELECT" & vbCrLf &
"    ci.ID," & vbCrLf &
"    StartTime," & vbCrLf &
"    EndTime," & vbCrLf &
"    ARGB," & vbCrLf &
"    Subject," & vbCrLf &
"    PatternStyle," & vbCrLf &
"    PatternARGB," & vbCrLf &
"    LastEditor_MitarbeiterID," & vbCrLf &
"    CONCAT(m.Vorname,' ',m.Nachname) AS LastEditor_Name," & vbCrLf &
"    Body," & vbCrLf &
"    ci.DateUpdate" & vbCrLf &
"FROM cal_item AS ci" & vbCrLf &
"JOIN mitarbeiter AS m ON LastEditor_MitarbeiterID=m.id" & vbCrLf &
"JOIN firma as f ON m.firmaid=f.id" & vbCrLf &
"WHERE f.firmengruppeid=@FirmengruppeID;" & vbCrLf &
vbCrLf &
";" & vbCrLf &
vbCrLf &
"        "

    ''' <summary>
    ''' Takes the group ID, the window start and the window end, in that order. The NOT (...) test
    ''' keeps every item that overlaps the window. For a window of 00:00 to 23:59:59, an item from
    ''' 22:00 the day before until 01:00 is kept. An item ending exactly at 00:00 is also kept,
    ''' because the comparisons are strict.
    ''' </summary>
    Public Shared ReadOnly GetItemsByFGBetweenDates As String = vbCrLf &
vbCrLf &
vbCrLf &
"SET @FirmengruppeID=?;" & vbCrLf &
"# Muss 0 Uhr sein" & vbCrLf &
"SET @StartDate=?;" & vbCrLf &
"# Muss 23:59:59 sein" & vbCrLf &
"SET @EndDate=?;" & vbCrLf &
vbCrLf &
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbCrLf &
vbCrLf &
"#Zeite alle Termine der Firmengruppe an" & vbCrLf &
"SELECT" & vbCrLf &
"    ci.ID," & vbCrLf &
"    StartTime," & vbCrLf &
"    EndTime," & vbCrLf &
"    ARGB," & vbCrLf &
"    Subject," & vbCrLf &
"    PatternStyle," & vbCrLf &
"    PatternARGB," & vbCrLf &
"    LastEditor_MitarbeiterID," & vbCrLf &
"    CONCAT(m.Vorname,' ',m.Nachname) AS LastEditor_Name," & vbCrLf &
"    Body," & vbCrLf &
"    ci.DateUpdate" & vbCrLf &
"FROM cal_item AS ci" & vbCrLf &
"JOIN mitarbeiter AS m ON LastEditor_MitarbeiterID=m.id" & vbCrLf &
"JOIN firma as f ON m.firmaid=f.id" & vbCrLf &
"WHERE f.firmengruppeid=@FirmengruppeID" & vbCrLf &
"    # Alle, außer Terminbeginn nach Zeitfenster oder Terminende vor Zeitfenster" & vbCrLf &
vbTab & "AND NOT (StartTime > @EndDate OR EndTime < @StartDate)" & vbCrLf &
";" & vbCrLf &
vbCrLf &
"        "

    ''' <summary>
    ''' Takes one item ID and deletes that row. An unknown ID deletes nothing and raises no error.
    ''' </summary>
    Public Shared ReadOnly DelItem As String = vbCrLf &
vbCrLf &
"SET @ItemID=?;" & vbCrLf &
vbCrLf &
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbCrLf &
vbCrLf &
"DELETE FROM cal_item" & vbCrLf &
"WHERE id=@ItemID;" & vbCrLf &
vbCrLf &
"        "


    ''' <summary>
    ''' Takes ten parameters in the order of the column list, ID first. If the ID or another unique
    ''' key already exists, ON DUPLICATE KEY UPDATE overwrites every column except ID with the new
    ''' values. Otherwise it inserts a new row, so the caller chooses the ID.
    ''' </summary>
    Public Shared ReadOnly SetItem As String = vbCrLf &
vbCrLf &
"SET @ID=?;" & vbCrLf &
"SET @StartTime=?;" & vbCrLf &
"SET @EndTime=?;" & vbCrLf &
"SET @ARGB=?;" & vbCrLf &
"SET @Subject=?;" & vbCrLf &
"SET @PatternStyle=?;" & vbCrLf &
"SET @PatternARGB=?;" & vbCrLf &
"SET @LastEditor_MitarbeiterID=?;" & vbCrLf &
"SET @Body=?;" & vbCrLf &
"SET @DateUpdate=?;" & vbCrLf &
vbCrLf &
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbCrLf &
vbCrLf &
vbCrLf &
vbCrLf &
"INSERT INTO cal_item (" & vbCrLf &
"    ID," & vbCrLf &
"    StartTime," & vbCrLf &
"    EndTime," & vbCrLf &
"    ARGB," & vbCrLf &
"    Subject," & vbCrLf &
"    PatternStyle," & vbCrLf &
"    PatternARGB," & vbCrLf &
"    LastEditor_MitarbeiterID," & vbCrLf &
"    Body," & vbCrLf &
"    DateUpdate" & vbCrLf &
") " & vbCrLf &
"VALUES (" & vbCrLf &
"    @ID," & vbCrLf &
"    @StartTime," & vbCrLf &
"    @EndTime," & vbCrLf &
"    @ARGB," & vbCrLf &
"    @Subject," & vbCrLf &
"    @PatternStyle," & vbCrLf &
"    @PatternARGB," & vbCrLf &
"    @LastEditor_MitarbeiterID," & vbCrLf &
"    @Body," & vbCrLf &
"    @DateUpdate" & vbCrLf &
") " & vbCrLf &
"ON DUPLICATE KEY UPDATE " & vbCrLf &
"    StartTime=@StartTime," & vbCrLf &
"    EndTime=@EndTime," & vbCrLf &
"    ARGB=@ARGB," & vbCrLf &
"    Subject=@Subject," & vbCrLf &
"    PatternStyle=@PatternStyle," & vbCrLf &
"    PatternARGB=@PatternARGB," & vbCrLf &
"    LastEditor_MitarbeiterID=@LastEditor_MitarbeiterID," & vbCrLf &
"    Body=@Body," & vbCrLf &
"    DateUpdate=@DateUpdate" & vbCrLf &
vbCrLf &
";" & vbCrLf &
vbCrLf &
"        "
End Class
End Namespace
