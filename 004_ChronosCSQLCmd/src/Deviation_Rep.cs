/*
 * SQL texts for repeated deviations, stored in three tables: a header in sz_deviation_rep, its
 * date range and repeat interval in sz_deviation_rep_meta, and its time slots in
 * sz_deviation_rep_lines. Each text first copies its positional ? parameters into session
 * variables with SET, in the order listed, and then runs its statements against them. A save runs
 * SetDeviation_Rep to get the header ID, then SetDeviation_Rep_LinesEditState, one
 * SetDeviation_Rep_Line per slot, and DelDeviation_Rep_LinesInEditState; together these drop any
 * slot that was not sent again. Every reader here skips headers whose Geloschen is not 0.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Holds only static readonly SQL strings and keeps no state of its own.
    /// </summary>
    public static class Deviation_Rep
    {
        /// <summary>
        /// Upserts the header row and then its meta row. An ID of 0 inserts a new header, and the
        /// following SELECT then takes this connection's LAST_INSERT_ID() as the new key. The final SELECT
        /// returns the ID actually used, so callers can store lines against it.
        /// </summary>
        public static readonly string SetDeviation_Rep = @"

SET @ID=?;
SET @MitarbeiterID=?;
SET @MABestaetigt=?;
SET @ChefBestaetigt=?;
SET @Kommentar=?;
SET @Status=?;

SET @Date_Start=?;
SET @Date_End=?;
SET @Repeat_Interval=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO sz_deviation_rep
    (
        ID, 
        MitarbeiterID,
        MABestaetigt,
        ChefBestaetigt, 
        Kommentar,
        Status,
        dateupdate
    )
VALUES 
    (
        @ID, 
        @MitarbeiterID, 
        @MABestaetigt,
        @ChefBestaetigt,
        @Kommentar,
        @Status,
        NOW()
    )
ON DUPLICATE KEY UPDATE 
    MitarbeiterID=@MitarbeiterID,
    MABestaetigt=@MABestaetigt,
    ChefBestaetigt=@ChefBestaetigt,
    Kommentar=@Kommentar,
    Status=@Status,
    dateupdate=NOW();
         
SELECT IF(@ID>0,@ID,LAST_INSERT_ID()) LastInsertedID INTO @ID;

INSERT INTO sz_deviation_rep_meta
    (
        Sz_Deviation_RepID, 
        Date_Start, 
        Date_End,
        Repeat_Interval
    )
VALUES 
    (
        @ID, 
        @Date_Start, 
        @Date_End,
        @Repeat_Interval
    )
ON DUPLICATE KEY UPDATE 
    Date_Start=@Date_Start,
    Date_End=@Date_End,
    Repeat_Interval=@Repeat_Interval;

SELECT CONVERT(@ID, UNSIGNED);
    
        ";

        /// <summary>
        /// Sets the status of one header and stamps the confirmations. An Upd flag of 0 keeps the
        /// stored MABestaetigt or ChefBestaetigt, and any other value writes NOW(); flags 1 and 0,
        /// for example, stamp only MABestaetigt. DateUpdate is refreshed on every call, and an
        /// unknown ID changes no row.
        /// </summary>
        public static readonly string SetDeviation_Rep_State = @"

SET @ID=?;
SET @Sts=?;
SET @UpdMABestaetigt=?;
SET @UpdChefBestaetigt=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


UPDATE sz_deviation_rep
SET
	`Status`=@Sts,
	MABestaetigt=IF(@UpdMABestaetigt=0,MABestaetigt,NOW()),
	ChefBestaetigt=IF(@UpdChefBestaetigt=0,ChefBestaetigt,NOW()),
	DateUpdate=NOW()
WHERE ID=@ID;
    
        ";


        /// <summary>
        /// Marks a header deleted by setting geloschen to 2 rather than removing it. Every reader
        /// requires Geloschen=0, so the header disappears from all of them, while its meta and line
        /// rows stay in place.
        /// </summary>
        public static readonly string DelDeviation_Rep = @"

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sz_deviation_rep
SET geloschen=2
WHERE ID=@ID;
    
        ";

        /// <summary>
        /// Returns one row per time slot of a header, earliest slot first, with the range and
        /// interval repeated on each row. SollArbeitszeit is the slot length in hours: 08:00 to
        /// 12:30 is 16200 seconds / 3600 = 4.5. Lines are left joined, so a header without slots
        /// still yields one row with NULL slot columns. A header without a meta row yields no row,
        /// and status 99 is excluded.
        /// </summary>
        public static readonly string GetDeviation_Rep = @"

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
    Repeat_Interval,
    sz.Status
    
FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE sz.ID=@ID AND sz.Geloschen=0 AND sz.`Status`<>99
ORDER BY szl.Time_Start ASC;

    
        ";

        public static readonly string GetDeviation_Rep_OnDate = @"

SET @MitarbeiterID=?;
SET @Datum=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	EV.MitarbeiterID MAID,
	DATE(@Datum) + INTERVAL TIME_TO_SEC(Time_Start) SECOND Beginn,
	DATE(@Datum) + INTERVAL TIME_TO_SEC(Time_End) SECOND Ende,
	EVL.TaetigkeitID,
	EVL.GrundID
FROM `sz_Deviation_rep` EV
JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
	AND @Datum BETWEEN EM1.Date_Start AND EM1.Date_End
	AND (DATEDIFF(@Datum,EM1.Date_Start) % repeat_interval = 0 )
JOIN sz_Deviation_rep_lines EVL ON EV.id=EVL.sz_Deviation_repID
WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.Geloschen=0 AND (EV.`Status`=3 OR EV.`Status`=10)

;

    
        ";

        /// <summary>
        /// Lists one row per header of an employee, newest range first. Zeiten joins the slots in
        /// start order, one per text line, as start-end followed by the activity name, or the
        /// reason's Zeichen when there is no activity name, for example 08:00-12:00 (name). For a
        /// header without slots Zeiten is NULL, because CONCAT with NULL gives NULL and
        /// GROUP_CONCAT skips it. StatusFull is always an empty string.
        /// </summary>
        public static readonly string GetDeviation_Rep_List = @"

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

    
        ";

        /// <summary>
        /// A status of 0 returns every status. Asking for 3 also returns rows with status 10,
        /// because the IF compares the row against 10 when 3 is requested. The date filter is an inclusive
        /// overlap test on the meta range.
        /// </summary>
        public static readonly string GetDeviationRepBetweenDates = @"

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

    
        ";

        /// <summary>
        /// Same shape as the per-employee version, but for all employees of a company, ordered by
        /// employee.
        /// </summary>
        public static readonly string GetDeviation_Rep_BetweenDatesCompany = @"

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

    
        ";

        /// <summary>
        /// Company-wide form of GetDeviation_Rep_List. It adds the employee ID and a
        /// first-plus-last name and skips deleted employees. Besides status 99 it also leaves out
        /// status 3, so rows with status 10 still appear.
        /// </summary>
        public static readonly string GetDeviation_Rep_CompList = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    sz.ID,
    m.Id,
    CONCAT(m.Vorname,' ',m.Nachname) Name, 
    szm.Date_Start AS Beginn,
    szm.Date_End AS Ende,
    szm.Repeat_Interval,
    GROUP_CONCAT(CONCAT(TIME_FORMAT(szl.Time_Start,'%H:%i'),'-',TIME_FORMAT(szl.Time_End,'%H:%i'),' (',IFNULL(t.Name,ig.Zeichen),')') ORDER BY szl.Time_Start SEPARATOR '\n') AS Zeiten,
    sz.Kommentar,
    MABestaetigt,
    ChefBestaetigt,
    sz.`Status`,
    '' as StatusFull
    
FROM sz_deviation_rep sz
JOIN sz_deviation_rep_meta szm ON sz.id=szm.Sz_Deviation_RepID
JOIN mitarbeiter m ON sz.MitarbeiterID=m.Id 
LEFT JOIN sz_deviation_rep_lines szl ON sz.id=szl.Sz_Deviation_RepID 
LEFT JOIN taetigkeit AS t ON szl.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON szl.grundid=ig.id
WHERE m.FirmaID=@FirmaID AND sz.Geloschen=0 AND m.Geloschen=0 AND sz.`Status`<>99 AND sz.Status<>3
GROUP BY sz.id
ORDER BY szm.Date_Start DESC;

    
        ";

        public static readonly string SetDeviation_Rep_Line = @"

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

             
        ";


        /// <summary>
        /// Marks every slot of a header with EditState 10. It must run before the slots are saved
        /// again, because saving a slot clears the mark.
        /// </summary>
        public static readonly string SetDeviation_Rep_LinesEditState = @"

SET @Sz_Deviation_RepID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sz_deviation_Rep_Lines
SET EditState=10
WHERE Sz_Deviation_RepID=@Sz_Deviation_RepID;

             
        ";

        /// <summary>
        /// Deletes the slots of a header that still carry EditState 10, which are those not saved
        /// since the marking. If it runs before the slots are saved, it removes every marked slot
        /// of that header.
        /// </summary>
        public static readonly string DelDeviation_Rep_LinesInEditState = @"

SET @Sz_Deviation_RepID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM sz_deviation_Rep_Lines
WHERE Sz_Deviation_RepID=@Sz_Deviation_RepID AND EditState=10;

             
        ";

    }
}
