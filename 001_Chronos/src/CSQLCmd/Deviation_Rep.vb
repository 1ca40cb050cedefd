Namespace CSQLCmd
''' <summary>
''' Holds the SQL text for repeating schedule deviations: a header row, one date-range row keyed to
''' it, and time lines. Each string first assigns MySQL user variables from positional ? parameters,
''' and the statements below refer only to those variables. Callers must therefore bind values in
''' the same order as the SET lines.
''' </summary>
Friend Class Deviation_Rep
    ''' <summary>
    ''' Upserts the header row, then its date-range row. On a duplicate key, ID=LAST_INSERT_ID(ID)
    ''' makes LAST_INSERT_ID() return the existing ID, just as it does after a fresh insert. The
    ''' date-range insert relies on that value as its foreign key, so it must directly follow the
    ''' header statement. The creator column is written only on insert; an update changes only the
    ''' updater and timestamp. Twelve parameters are expected.
    ''' </summary>
    Public Shared ReadOnly SetDeviation_Rep As String = "

SET @ID=?;
SET @MitarbeiterID=?;
SET @MABestaetigt=?;
SET @ChefBestaetigt=?;
SET @Kommentar=?;
SET @KommentarSichtbarkeit=?;
SET @Status=?;

SET @Date_Start=?;
SET @Date_End=?;
SET @Repeat_Interval=?;
SET @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO sz_deviation_rep
    (
        ID, 
        MitarbeiterID,
        MABestaetigt,
        ChefBestaetigt, 
        Kommentar,
        KommentarSichtbarkeit,
        Status,
        loguser_Updater,
        dateupdate,
        loguser_Creator
    )
VALUES 
    (
        @ID, 
        @MitarbeiterID, 
        @MABestaetigt,
        @ChefBestaetigt,
        @Kommentar,
        @KommentarSichtbarkeit,
        @Status,
        @LogUserId,
        NOW(),
        @LogUserId
    )
ON DUPLICATE KEY UPDATE
	ID=LAST_INSERT_ID(ID), 
    MitarbeiterID=@MitarbeiterID,
    MABestaetigt=@MABestaetigt,
    ChefBestaetigt=@ChefBestaetigt,
    Kommentar=@Kommentar,
    KommentarSichtbarkeit=@KommentarSichtbarkeit,
    Status=@Status,
    loguser_Updater=@LogUserId,
    dateupdate=NOW();
         
INSERT INTO sz_deviation_rep_meta
    (
        Sz_Deviation_RepID, 
        Date_Start, 
        Date_End,
        Repeat_Interval
    )
VALUES 
    (
        LAST_INSERT_ID(), 
        @Date_Start, 
        @Date_End,
        @Repeat_Interval
    )
ON DUPLICATE KEY UPDATE 
    Date_Start=@Date_Start,
    Date_End=@Date_End,
    Repeat_Interval=@Repeat_Interval;

SELECT LAST_INSERT_ID();
    
        "

    Public Shared ReadOnly SetDeviation_Rep_State As String = "

SET @ID=?;
SET @Sts=?;
SET @UpdMABestaetigt=?;
SET @UpdChefBestaetigt=?;
SET @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


UPDATE sz_deviation_rep
SET
	`Status`=@Sts,
	MABestaetigt=IF(@UpdMABestaetigt=0,MABestaetigt,NOW()),
	ChefBestaetigt=IF(@UpdChefBestaetigt=0,ChefBestaetigt,NOW()),
    loguser_Updater=@LogUserId,
	DateUpdate=NOW()
WHERE ID=@ID;
    
        "
    ''' <summary>
    ''' Soft-deletes the entry by setting geloschen to 2. The reading queries below filter on
    ''' geloschen=0, so the entry drops out of them. Its date-range and line rows are left in place.
    ''' </summary>
    Public Shared ReadOnly DelDeviation_Rep As String = "

set @ID=?;
set @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sz_deviation_rep
SET geloschen=2,loguser_Updater=@LogUserId,dateupdate=NOW()
WHERE ID=@ID;
    
        "
    ''' <summary>
    ''' Returns one row per time line, ordered by start time. The LEFT JOIN still yields one row
    ''' with NULL line columns when the entry has no lines. SollArbeitszeit is given in hours; for
    ''' example, 08:00 to 12:30 gives 16200 seconds / 3600 = 4.5. The two IFNULL name columns have
    ''' no alias, so they can only be read by position.
    ''' </summary>
    Public Shared ReadOnly GetDeviation_Rep As String = "

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    szl.ID,
    szm.Date_Start AS `Start`,
    szm.Date_End AS `Stop`,
    TIME_TO_SEC(TIMEDIFF(szl.Time_End,szl.Time_Start))/3600 SollArbeitszeit,
    TIME_FORMAT(szl.Time_Start,'%H:%i') Beginn,
	TIME_FORMAT(szl.Time_End,'%H:%i') Ende,
	szl.TaetigkeitID,
	IFNULL(t.Name,''),
    szl.GrundID,
    IFNULL(ig.Name,''),
    Kommentar,
    KommentarSichtbarkeit,
    Repeat_Interval,
    sz.Status
    
FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE sz.ID=@ID AND sz.Geloschen=0 AND sz.`Status`<>99
ORDER BY szl.Time_Start ASC;

    
        "


    Public Shared ReadOnly GetDeviation_Rep_OnDate As String = "

SET @MitarbeiterID=?;
SET @Datum=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	head.MitarbeiterID MAID,
	DATE(@Datum) + INTERVAL TIME_TO_SEC(Time_Start) SECOND Beginn,
	DATE(@Datum) + INTERVAL TIME_TO_SEC(Time_End) SECOND Ende,
	EVL.TaetigkeitID,
    IFNULL(t.Bereitschaft,0) IsBereitschaft,
	IFNULL(t.Turnus1,0) IsTurnus1,
	EVL.GrundID,
    head.Status
FROM (
	SELECT
		EV.Id,
		EV.MitarbeiterID,
		EM1.Date_Start,
        EV.Status
	FROM sz_deviation_rep EV
	JOIN sz_deviation_rep_meta EM1 ON EM1.`sz_deviation_repid` = EV.`id`
		AND @Datum BETWEEN EM1.Date_Start AND EM1.Date_End
		AND (DATEDIFF(@Datum,EM1.Date_Start) % repeat_interval = 0 )
	WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.Geloschen=0 AND EV.Status IN (3,10)
	ORDER BY EM1.Date_Start DESC
	LIMIT 1
) head
JOIN sz_deviation_rep_lines EVL ON head.id=EVL.sz_deviation_repID
LEFT JOIN taetigkeit t ON t.Id=EVL.TaetigkeitID

;

    
        "

    ''' <summary>
    ''' Lists one row per entry for an employee. Its lines are folded into Zeiten, one "08:00-12:00
    ''' (name)" per line, separated by newlines. The job name is used, or the reason's Zeichen when
    ''' there is no job. An entry without lines gets a NULL Zeiten, because CONCAT with NULL yields
    ''' NULL. StatusFull is always returned empty.
    ''' </summary>
    Public Shared ReadOnly GetDeviation_Rep_List As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    sz.ID,
    szm.Date_Start AS Beginn,
    szm.Date_End AS Ende,
    GROUP_CONCAT(CONCAT(TIME_FORMAT(szl.Time_Start,'%H:%i'),'-',TIME_FORMAT(szl.Time_End,'%H:%i'),' (',IFNULL(t.Name,ig.Zeichen),')') ORDER BY szl.Time_Start SEPARATOR '\n') AS Zeiten,
    szm.Repeat_Interval,
    Kommentar,
    #IF(MABestaetigt='1900-01-01','',DATE_FORMAT(MABestaetigt,'%d.%m.%Y')) AS MABestaetigt, 
    MABestaetigt,
    #IF(ChefBestaetigt='1900-01-01','',DATE_FORMAT(ChefBestaetigt,'%d.%m.%Y')) AS ChefBestaetigt,
    ChefBestaetigt,
    sz.`Status`,
    '' as StatusFull
    
FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE MitarbeiterID=@MitarbeiterID AND sz.Geloschen=0 AND sz.`Status`<>99
GROUP BY sz.id
ORDER BY szm.Date_Start DESC;

    
        "

    Public Shared ReadOnly GetDeviationRepBetweenDates As String = "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
	sz.ID,
	szl.ID as LineID,
	szm.Date_Start AS 'Start',
	szm.Date_End AS 'End',
	szl.Time_Start,
	szl.Time_End,
	szl.TaetigkeitID JobID,
	IFNULL(t.Name,'') JobName,
	IFNULL(t.Bereitschaft,0) Bereitschaft,
	IFNULL(t.AllIn,0) AllIn,
	IFNULL(t.Turnus1,0) Turnus1,
	szl.GrundID,
    IFNULL(ig.Ist_ISTZeit,0) IsIstZeit,
	szm.Repeat_Interval,
	Kommentar,
	MABestaetigt,
	ChefBestaetigt,
	sz.`Status`

FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE MitarbeiterID=@MitarbeiterID
  AND sz.geloschen=0 
  AND (@Status=0 OR (sz.status=@Status OR sz.status=IF(@Status=3,10,@Status)))
  AND @Beginn<=Date_End AND @Ende>=Date_Start
ORDER BY szm.Date_Start DESC;

    
        "


    ''' <summary>
    ''' Does the same overlap and status filtering across every employee of a company, joined
    ''' through mitarbeiter.FirmaID. Rows are ordered by employee first, so each employee's rows
    ''' arrive together, newest start first.
    ''' </summary>
    Public Shared ReadOnly GetDeviation_Rep_BetweenDatesCompany As String = "

SET @CompanyID=?;
SET @Beginn=?;
SET @Ende=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
	sz.ID,
    sz.MitarbeiterID,
	szl.ID as LineID,
	szm.Date_Start AS 'Start',
	szm.Date_End AS 'End',
	szl.Time_Start,
	szl.Time_End,
	szl.TaetigkeitID JobID,
	IFNULL(t.Name,'') JobName,
	IFNULL(t.Bereitschaft,0) Bereitschaft,
	IFNULL(t.AllIn,0) AllIn,
	IFNULL(t.Turnus1,0) Turnus1,
	szl.GrundID,
    IFNULL(ig.Ist_ISTZeit,0) IsIstZeit,
	szm.Repeat_Interval,
	sz.Kommentar,
	MABestaetigt,
	ChefBestaetigt,
	sz.`Status`

FROM sz_deviation_rep sz
JOIN mitarbeiter m ON sz.mitarbeiterid=m.id 
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE m.FirmaID=@CompanyID
  AND sz.geloschen=0 
  AND (@Status=0 OR (sz.status=@Status OR sz.status=IF(@Status=3,10,@Status)))
  AND @Beginn<=Date_End AND @Ende>=Date_Start
ORDER BY sz.mitarbeiterid,szm.Date_Start DESC;

    
        "
    Public Shared ReadOnly GetDeviation_Rep_CompList As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	sz.ID,
	m.Id,
	CONCAT(m.Vorname,' ',m.Nachname) Name, 
	IFNULL(f.Name,'') Funktion,
	szm.Date_Start AS Beginn,
	szm.Date_End AS Ende,
	szm.Repeat_Interval,
	
	GROUP_CONCAT(CONCAT(
		TIME_FORMAT(szl.Time_Start,'%H:%i'),'-',
		TIME_FORMAT(szl.Time_End,'%H:%i'),' (',
		IFNULL(t.Name,ig.Zeichen),
		IF(ISNULL(t.name) OR t.FirmaID=@FirmaId,'',CONCAT(' - ',fi.Short)),
		')'
	) ORDER BY szl.Time_Start SEPARATOR '\n') AS Zeiten,
	
	sz.Kommentar,
	MABestaetigt,
	ChefBestaetigt,
	sz.`Status`,
	'' AS StatusFull
    
FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID
JOIN mitarbeiter m ON sz.MitarbeiterID=m.Id 
LEFT JOIN funktion f ON f.id=m.FunktionID
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
LEFT JOIN firma AS fi ON t.FirmaID = fi.id 
WHERE m.FirmaID=@FirmaID AND sz.Geloschen=0 AND m.Geloschen=0 AND sz.`Status` IN (1,2,10)
GROUP BY sz.id
ORDER BY szm.Date_Start DESC;

    
        "

    ''' <summary>
    ''' Upserts one time line by ID and resets EditState to NULL. This reset is what saves a line
    ''' from the delete that follows the marking step.
    ''' </summary>
    Public Shared ReadOnly SetDeviation_Rep_Line As String = "

SET @ID=?;
SET @Sz_Deviation_RepID=?;
SET @Time_Start=?;
SET @Time_End=?;
SET @TaetigkeitID=?;
SET @GrundID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO sz_deviation_rep_lines
    (
        ID,
        Sz_Deviation_RepID, 
        Time_Start, 
        Time_End,
        TaetigkeitID,
        GrundID
    )
VALUES 
    (
        @ID,
        @Sz_Deviation_RepID, 
        @Time_Start, 
        @Time_End,
        @TaetigkeitID,
        @GrundID
    )
ON DUPLICATE KEY UPDATE
    Sz_Deviation_RepID=@Sz_Deviation_RepID,
    Time_Start=@Time_Start,
    Time_End=@Time_End,
    TaetigkeitID=@TaetigkeitID,
    GrundID=@GrundID,
    EditState=NULL;

             
        "
    ''' <summary>
    ''' Step one of replacing an entry's lines: mark every existing line with EditState 10. Lines
    ''' then upserted through SetDeviation_Rep_Line lose the mark.
    ''' </summary>
    Public Shared ReadOnly SetDeviation_Rep_LinesEditState As String = "

SET @Sz_Deviation_RepID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sz_deviation_rep_lines
SET EditState=10
WHERE Sz_Deviation_RepID=@Sz_Deviation_RepID;

             
        "
    ''' <summary>
    ''' Final step: removes the lines still marked, that is, those not written again since the
    ''' marking. Run without the marking step first, this deletes nothing; skipped, removed lines
    ''' would remain.
    ''' </summary>
    Public Shared ReadOnly DelDeviation_Rep_LinesInEditState As String = "

SET @Sz_Deviation_RepID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM sz_deviation_rep_lines
WHERE Sz_Deviation_RepID=@Sz_Deviation_RepID AND EditState=10;

             
        "

End Class
End Namespace
