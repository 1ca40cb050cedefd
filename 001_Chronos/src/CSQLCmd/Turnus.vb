Namespace CSQLCmd
''' <summary>
''' Every query begins by copying its positional ? parameters into session variables. Parameters
''' must therefore be added in the order of the SET lines.
''' </summary>
Friend Class Turnus

    ''' <summary>
    ''' Returns the latest turnus already begun, with ties broken by the higher id. Returns no row
    ''' when none has begun.
    ''' </summary>
    Public Shared ReadOnly GetActualTurnusHeaderID As String =
        "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id FROM turnus 
WHERE mitarbeiterid=@MitarbeiterID AND Beginn<=NOW() 
ORDER BY beginn DESC, id DESC LIMIT 1;

        "

    ''' <summary>
    ''' Looks up one turnus header by its ID, the single positional parameter, and returns its
    ''' begin, rhythm, weekly hours and dateupdate. The WHERE on id already limits the result to at
    ''' most one row, so the ORDER BY and LIMIT 1 change nothing here. An unknown ID gives an empty
    ''' result rather than a row of NULLs, so callers must handle a missing row.
    ''' </summary>
    Public Shared ReadOnly GetTurnusHeader As String =
        "

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, Beginn, Rythmus, Wochenstunden,dateupdate FROM turnus 
WHERE id=@ID 
ORDER BY beginn DESC, id DESC LIMIT 1;

        "

    ''' <summary>
    ''' On duplicate ID, mitarbeiterid and datecreate are kept. The trailing SELECT returns the
    ''' ID of the row written.
    ''' </summary>
    Public Shared ReadOnly SetTurnusHeader As String =
        "

set @ID=?;
set @MitarbeiterID=?;
set @Beginn=?;
set @Rythmus=?;
set @Wochenstunden=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO turnus
    (
        ID,
        mitarbeiterid,
        beginn,
        rythmus,
        wochenstunden,
        dateupdate,
        datecreate
    ) 
VALUES
    (
        @ID,
        @MitarbeiterID,
        @Beginn,
        @Rythmus,
        @Wochenstunden,
        NOW(),
        NOW()
    ) 
ON DUPLICATE KEY UPDATE 
    beginn=@Beginn,
    rythmus=@Rythmus,
    wochenstunden=@Wochenstunden,
    dateupdate=NOW(); 

SELECT CONVERT(IF(@ID<>0,@ID,LAST_INSERT_ID()),SIGNED);
        
        "

    Public Shared ReadOnly DelOldTurnus As String =
        "

set @TurnusID=?;
set @DeleteHeader=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM turnustag WHERE turnusid=@TurnusID;
#1= Löschen, 0= Nicht löschen
DELETE FROM turnus WHERE id=@TurnusID AND @DeleteHeader=1;
             
        "

    ''' <summary>
    ''' On duplicate ID, turnusid, turnuswoche and tag are kept; only the times and the job are
    ''' updated.
    ''' </summary>
    Public Shared ReadOnly SetTurnusDetails As String =
        "

set @ID=?;
set @TurnusID=?;
set @Turnuswoche=?;
set @Tag=?;
set @Sollarbeitszeit=?;
set @Sollarbeitszeit_SumTag=?;
set @Beginn=?;
set @Ende=?;
set @TaetigkeitID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO turnustag 
    (
        id, 
        turnusid, 
        turnuswoche, 
        tag, 
        sollarbeitszeit, 
        Sollarbeitszeit_SumTag,
        beginn, 
        ende, 
        taetigkeitid, 
        dateupdate, 
        datecreate
    )
VALUES 
    (
        @ID,
        @TurnusID,
        @Turnuswoche,
        @Tag,
        @Sollarbeitszeit,
        @Sollarbeitszeit_SumTag,
        @Beginn,
        @Ende,
        @TaetigkeitID,
        NOW(),
        NOW()
    )
ON DUPLICATE KEY UPDATE 
    sollarbeitszeit=@Sollarbeitszeit, 
    Sollarbeitszeit_SumTag=@Sollarbeitszeit_SumTag,
    beginn=@Beginn, 
    ende=@Ende, 
    taetigkeitid=@TaetigkeitID, 
    dateupdate=NOW();
             
        "

    ''' <summary>
    ''' Lists only headers already begun and not marked Abgeschlossen. Ende is the day before the
    ''' employee's next turnus begins, or begin plus 50 years when none follows.
    ''' </summary>
    Public Shared ReadOnly GetOpenTurnusHeaders As String =
        "


set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT t.ID,
       t.Beginn,
       IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                            FROM turnus as tu where tu.beginn>t.beginn AND tu.mitarbeiterID=t.mitarbeiterid 
                            ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(t.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01')) as Ende,
       t.Rythmus 
FROM turnus as t
WHERE mitarbeiterid=@MitarbeiterID AND Beginn<=NOW() AND Abgeschlossen=0 
ORDER BY Beginn DESC;


        "

    ''' <summary>
    ''' Returns the lines of a single week of one turnus, with turnus ID first and week number
    ''' second. Rows are sorted by day and then by start time, so several blocks on one day come
    ''' back in time order. A week number with no lines gives an empty result.
    ''' </summary>
    Public Shared ReadOnly GetTurnusLinesOneWeek As String =
        "

set @TurnusID=?;
set @Turnuswoche=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 

    ID, 
    TurnusID,
    Turnuswoche,
    Tag, 
    SollArbeitszeit,
    SollArbeitszeit_SumTag,
    Beginn,
    Ende, 
    TaetigkeitID 

FROM turnustag 
WHERE turnusid=@TurnusID 
    AND Turnuswoche=@Turnuswoche 
ORDER BY tag ASC, beginn ASC;

        "

    ''' <summary>
    ''' Lists every header of the employee, newest begin first. Unlike GetActualTurnusHeaderID and
    ''' GetOpenTurnusHeaders, it has no Beginn&lt;=NOW() or Abgeschlossen filter, so headers that
    ''' begin in the future are included.
    ''' </summary>
    Public Shared ReadOnly GetTurnusList As String =
        "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT t.ID,
       t.Beginn,
       t.Rythmus, 
       t.Wochenstunden
FROM turnus as t
WHERE mitarbeiterid=@MitarbeiterID
ORDER BY Beginn DESC;

        "

    ''' <summary>
    ''' COUNT(tt.id) ignores the NULLs from the left join, so headers without lines show 0.
    ''' </summary>
    Public Shared ReadOnly GetTurnusList_V2 As String =
        "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    t.Beginn,
    t.Wochenstunden,
    k.Bezeichnung KV,
    t.Rythmus,
    COUNT(tt.id) Detailzeilen
FROM turnus t
LEFT JOIN turnustag tt ON t.id=tt.turnusid
LEFT JOIN kvitems k ON t.kvitem=k.id
WHERE t.mitarbeiterid=@MitarbeiterID
GROUP BY t.beginn DESC

;

        "

    ''' <summary>
    ''' A result above 0 means the job is still used by turnus lines.
    ''' </summary>
    Public Shared ReadOnly GetTurnuslinesByJob_Count As String =
        "

set @JobID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM turnustag as t
WHERE taetigkeitid=@JobID;

        "

    ''' <summary>
    ''' Returns all lines of a turnus across every week, sorted only by day and start time and not
    ''' by Turnuswoche. Lines for the same day in different weeks therefore sit next to each other.
    ''' For example, week 1 day 1 is followed by week 2 day 1 before any day-2 line. Callers that
    ''' need the lines per week must group on Turnuswoche themselves. SollArbeitszeit_SumTag is not
    ''' selected here.
    ''' </summary>
    Public Shared ReadOnly GetTurnusLinesFromTurnus As String =
        "

set @TurnusID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, 
       TurnusID, 
       Turnuswoche, 
       Tag,
       SollArbeitszeit, 
       Beginn, 
       Ende,
       TaetigkeitID 
        
       FROM turnustag 
       WHERE turnusid=@TurnusID
       ORDER BY tag ASC, beginn ASC;

        "

    Public Shared ReadOnly GetSollZeiten_OnDate As String =
        "


set @MitarbeiterID=?;
set @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

set @KVitem=0;

/*@TurnusID*/
set @TurnusID=0;
SELECT id,kvitem INTO @TurnusID,@KVitem 
    FROM turnus 
    WHERE MitarbeiterID=@MitarbeiterID AND Beginn <= @CurrentDate ORDER BY beginn desc LIMIT 1;

/*@Turnustag*/
SELECT TURNUSTAG(@CurrentDate) INTO @Turnustag;

/*#Turnuswoche_WithOut_Calc*/
SELECT
	TURNUSWOCHE(t.Beginn,t.Rythmus,@CurrentDate) INTO @Turnuswoche_WithOut_Calc
FROM turnus as t
WHERE t.id=@TurnusID;

SELECT 
       CONVERT(@KVitem,UNSIGNED) as KVitem,
       tt.ID,
       tt.TurnusID,
       tt.Turnuswoche,
       tt.Tag,
       tt.Sollarbeitszeit,
       tt.Sollarbeitszeit_SumTag,
       tt.Beginn,
       tt.Ende,
       tt.TaetigkeitID,
       ta.Bereitschaft,
       ta.Turnus1
FROM turnustag as tt
JOIN turnus as t ON t.id=tt.turnusID
JOIN taetigkeit as ta ON tt.TaetigkeitID=ta.Id 
WHERE t.id=@Turnusid AND tt.Tag=@Turnustag AND tt.Turnuswoche=@Turnuswoche_WithOut_Calc
ORDER BY tt.beginn Asc;


        "

    ''' <summary>
    ''' Returns one row per line, with the newest header first, so callers group rows by t_ID.
    ''' Headers without lines appear once with zeroed line columns.
    ''' </summary>
    Public Shared ReadOnly GetTurnusse As String =
        "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    t.id AS t_ID,
    t.Beginn AS t_Beginn,
    #(SELECT DATE_ADD(Beginn,INTERVAL -1 DAY) FROM turnus WHERE MitarbeiterID=@MitarbeiterID AND beginn>t.beginn LIMIT 1) as t_Ende,
    t.ende AS t_Ende,
    t.Rythmus AS t_Rythmus,
    t.Wochenstunden AS t_Wochenstunden,
    t.IsWeeklyDiff,
    t.WeeklyDiff,  
    t.UseWorkWeeks AS t_UseWorkWeeks,
    t.DateUpdate,

    t.KVitem as t_KVitem,
    t.ExcludeLZ as t_ExcludeLZ,
    IFNULL(tt.id,0) AS tt_ID,
    IFNULL(tt.Turnuswoche,0) AS tt_Turnuswoche,
    IFNULL(tt.Weekorder,0) AS tt_Weekorder,
    IFNULL(tt.Tag,0) AS tt_Tag,

    IFNULL(tt.SollArbeitszeit,0) AS tt_SollArbeitszeit,
    IFNULL(tt.LZ50 ,0)AS tt_LZ50,
    IFNULL(tt.LZ75,0) AS tt_LZ75,
    IFNULL(tt.LZ100,0) AS tt_LZ100,

    IFNULL(tt.SollArbeitszeit_SumTag,0) AS tt_SollArbeitszeit_SumTag,
    IFNULL(tt.Beginn,TIME('00:00:00')) AS tt_Beginn,
    IFNULL(tt.Ende,TIME('00:00:00')) AS tt_Ende,
    IFNULL(tt.TaetigkeitID,0) AS tt_TaetigkeitID
FROM turnus AS t
LEFT JOIN turnustag as tt ON t.id=tt.turnusid
WHERE t.MitarbeiterID=@MitarbeiterID 
ORDER BY t.beginn DESC,tt.WeekOrder,tt.Tag,tt.Beginn;



/*
SELECT
    t.id AS t_ID,
    t.Beginn AS t_Beginn,
    (SELECT DATE_ADD(Beginn,INTERVAL -1 DAY) FROM turnus WHERE MitarbeiterID=@MitarbeiterID AND beginn>t.beginn LIMIT 1) as t_Ende,
    t.Rythmus AS t_Rythmus,
    t.Wochenstunden AS t_Wochenstunden,
    t.IsWeeklyDiff,
    t.WeeklyDiff,  
    t.UseWorkWeeks AS t_UseWorkWeeks,

    t.KVitem as t_KVitem,
    tt.id AS tt_ID,
    tt.Turnuswoche AS tt_Turnuswoche,
    tt.Weekorder AS tt_Weekorder,
    tt.Tag AS tt_Tag,

    tt.SollArbeitszeit AS tt_SollArbeitszeit,
    tt.LZ50 AS tt_LZ50,
    tt.LZ75 AS tt_LZ75,
    tt.LZ100 AS tt_LZ100,

    tt.SollArbeitszeit_SumTag AS tt_SollArbeitszeit_SumTag,
    tt.Beginn AS tt_Beginn,
    tt.Ende AS tt_Ende,
    tt.TaetigkeitID AS tt_TaetigkeitID
FROM turnus AS t
JOIN turnustag as tt ON t.id=tt.turnusid
WHERE t.MitarbeiterID=@MitarbeiterID 
ORDER BY t.beginn DESC,tt.WeekOrder,tt.Tag,tt.Beginn;
*/

        "

    Public Shared ReadOnly GetTurnusseBetweenDates As String =
        "

SET @Id=?;
SET @IdType=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    t.id AS t_ID,
    t.MitarbeiterID  AS t_UserId,
    t.Beginn AS t_Beginn,
    IFNULL(t.ende,ADDDATE(CURDATE(), INTERVAL 50 YEAR)) AS t_Ende,
    t.Rythmus AS t_Rythmus,
    t.Wochenstunden AS t_Wochenstunden,
    t.IsWeeklyDiff,
    t.WeeklyDiff,  
    t.UseWorkWeeks AS t_UseWorkWeeks,

    t.KVitem as t_KVitem,
    t.ExcludeLZ as  t_ExcludeLZ,
    IFNULL(tt.id,0) AS tt_ID,
    IFNULL(tt.Turnuswoche,0) AS tt_Turnuswoche,
    IFNULL(tt.Weekorder,0) AS tt_Weekorder,
    IFNULL(tt.Tag,0) AS tt_Tag,

    IFNULL(tt.SollArbeitszeit,0) AS tt_SollArbeitszeit,
    IFNULL(tt.LZ50 ,0)AS tt_LZ50,
    IFNULL(tt.LZ75,0) AS tt_LZ75,
    IFNULL(tt.LZ100,0) AS tt_LZ100,

    IFNULL(tt.SollArbeitszeit_SumTag,0) AS tt_SollArbeitszeit_SumTag,
    IFNULL(tt.Beginn,TIME('00:00:00')) AS tt_Beginn,
    IFNULL(tt.Ende,TIME('00:00:00')) AS tt_Ende,
    IFNULL(tt.TaetigkeitID,0) AS tt_TaetigkeitID
FROM turnus AS t
LEFT JOIN turnustag as tt ON t.id=tt.turnusid
JOIN mitarbeiter m ON t.MitarbeiterId = m.Id
WHERE IF(@IdType=0,t.MitarbeiterID=@Id,m.FirmaId=@Id)
  AND (@Beginn<=t.Ende OR t.Ende IS NULL) AND @Ende>=t.Beginn #changed > to >= on 02.07.2018
ORDER BY t.MitarbeiterId,t.beginn,tt.WeekOrder,tt.Tag,tt.Beginn;

        "

    ''' <summary>
    ''' Lines come back with tt_ID 0 so that saving them creates new lines. A header without lines
    ''' yields one row with NULL line columns, apart from tt_ID.
    ''' </summary>
    Public Shared ReadOnly GetTurnus_MAKopie As String =
        "

set @TurnusID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    t.id AS t_ID,
    t.Beginn AS t_Beginn,
    t.Ende as t_Ende,
    t.Rythmus AS t_Rythmus,
    t.Wochenstunden AS t_Wochenstunden,
    t.IsWeeklyDiff,
    t.WeeklyDiff, 
    t.UseWorkWeeks AS t_UseWorkWeeks,
    t.DateUpdate,

    t.KVitem as t_KVitem,
    t.ExcludeLZ as t_ExcludeLZ,
    #Zeilen werden als NEU kopiert
    0 AS tt_ID,
    tt.Turnuswoche AS tt_Turnuswoche,
    tt.Weekorder AS tt_Weekorder,
    tt.Tag AS tt_Tag,

    tt.SollArbeitszeit AS tt_SollArbeitszeit,
    tt.LZ50 AS tt_LZ50,
    tt.LZ75 AS tt_LZ75,
    tt.LZ100 AS tt_LZ100,
    tt.SollArbeitszeit_SumTag AS tt_SollArbeitszeit_SumTag,

    tt.Beginn AS tt_Beginn,
    tt.Ende AS tt_Ende,
    tt.TaetigkeitID AS tt_TaetigkeitID
FROM turnus AS t
LEFT JOIN turnustag as tt ON t.id=tt.turnusid
WHERE t.ID=@TurnusID 
ORDER BY tt.turnuswoche,tt.tag,tt.beginn;

        "

    Public Shared ReadOnly SetTurnusHeaderV3 As String =
        "

SET @TurnusID=?;
SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Rythmus=?;
SET @Wochenstunden=?;
SET @IsWeeklyDiff=?;
SET @WeeklyDiff=?;
SET @UseWorkWeeks=?;
SET @KVitem=?;
SET @ExcludeLZ=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Turnusends are set by SetTurnusEnds - Query

INSERT INTO turnus
    (
        ID,
        mitarbeiterid,
        beginn,
        rythmus,
        wochenstunden,
        isweeklydiff,
        weeklydiff,
        UseWorkWeeks,
        KVitem,
        ExcludeLZ,
        dateupdate,
        datecreate
    ) 
VALUES
    (
        @TurnusID,
        @MitarbeiterID,
        @Beginn,
        @Rythmus,
        @Wochenstunden,
        @isweeklydiff,
        @weeklydiff,
        @UseWorkWeeks,
        @KVitem,
        @ExcludeLZ,
        NOW(),
        NOW()
    ) 
ON DUPLICATE KEY UPDATE 
    beginn=@Beginn,
    rythmus=@Rythmus,
    wochenstunden=@Wochenstunden,
    isweeklydiff=@isweeklydiff,
    weeklydiff=@weeklydiff,
    UseWorkWeeks=@UseWorkWeeks,
    KVitem=@KVitem,
    ExcludeLZ=@ExcludeLZ,
    dateupdate=NOW(); 

#Select TurnusID
SELECT CONVERT(IF(@TurnusID<>0,@TurnusID,LAST_INSERT_ID()),SIGNED);
        
        "

    ''' <summary>
    ''' Runs after header saves, because SetTurnusHeaderV3 leaves the ends to this procedure.
    ''' </summary>
    Public Shared ReadOnly SetTurnusEnds As String =
        "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetTurnusEnds(@MitarbeiterID);
             
        "
    ''' <summary>
    ''' There is no ON DUPLICATE KEY clause, so an ID that already exists fails with a duplicate-key
    ''' error.
    ''' </summary>
    Public Shared ReadOnly SetTurnusLinesV3 As String =
        "

set @ID=?;
set @TurnusID=?;
set @Turnuswoche=?;
set @WeekOrder=?;
set @Tag=?;
set @Sollarbeitszeit=?;
set @LZ50=?;
set @LZ75=?;
set @LZ100=?;
set @Sollarbeitszeit_SumTag=?;
set @Beginn=?;
set @Ende=?;
set @TaetigkeitID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO turnustag 
    (
        id, 
        turnusid, 
        turnuswoche, 
        WeekOrder,
        tag, 
        sollarbeitszeit,
        lz50,
        lz75,
        lz100, 
        Sollarbeitszeit_SumTag,
        beginn, 
        ende, 
        taetigkeitid, 
        dateupdate, 
        datecreate
    )
VALUES 
    (
        @ID,
        @TurnusID,
        @Turnuswoche,
        @WeekOrder,
        @Tag,
        @Sollarbeitszeit,
        @lz50,
        @lz75,
        @lz100, 
        @Sollarbeitszeit_SumTag,
        @Beginn,
        @Ende,
        @TaetigkeitID,
        NOW(),
        NOW()
    )
/*ON DUPLICATE KEY UPDATE 
    turnusid=@turnusid,
    turnuswoche=@turnuswoche,
    WeekOrder=@WeekOrder,
    tag=@tag,
    sollarbeitszeit=@Sollarbeitszeit,
    lz50=@lz50,
    lz75=@lz75,
    lz100=@lz100,  
    Sollarbeitszeit_SumTag=@Sollarbeitszeit_SumTag,
    beginn=@Beginn, 
    ende=@Ende, 
    taetigkeitid=@TaetigkeitID, 
    dateupdate=NOW()*/

;
             
        "

    Public Shared ReadOnly GetKV_OnDate As String =
        "

SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @KVItem=0;

SELECT
	KVitem INTO @KVItem
FROM turnus
WHERE mitarbeiterID=@MitarbeiterID
  AND Beginn<=@CurrentDate
ORDER BY Beginn DESC LIMIT 1;

SELECT @KVItem;

        "

    Public Shared ReadOnly SetTurnusDiffLines As String =
        "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @Beginn=(SELECT Beginn FROM turnus WHERE MitarbeiterID=@MitarbeiterID ORDER BY Beginn ASC LIMIT 1);
SET @Beginn=DATE_ADD(@Beginn,INTERVAL (6-WEEKDAY(@Beginn)) DAY);

SET @RespectFTG=0;
SELECT fs.value INTO @RespectFTG FROM mitarbeiter m
JOIN firma_settings fs ON fs.firmaid=m.firmaid
WHERE m.id=@MitarbeiterID AND fs.Key='General\\RespectFTG';

#Ende
SELECT If(Austrittsdatum=DATE('1900-01-01') OR Austrittsdatum > CURDATE(),CURDATE(),Austrittsdatum) INTO @Ende FROM mitarbeiter WHERE id = @MitarbeiterId;

#Delete old rows
UPDATE abwkonten
SET Geloschen=2
WHERE MitarbeiterID=@MitarbeiterID AND AbwKommentarID=205 AND Geloschen=0;

#Insert new rows for one user
INSERT INTO abwkonten
(
	MitarbeiterID,
	TurnusID,
	GrundID,
	Tagesdatum,
	Wert,
	AbwKommentarID,
	ManKommentar,
	DateCalc,
	DateUpdate
)
SELECT
	@MitarbeiterID,
	tu.TurnusID,
	3 GrundID,
	CAST(s.Sunday AS DATE) Tagesdatum,

	IF(@RespectFTG AND fw.FT_Weekday>0,
		tu.WeeklyDiff/5*(5-fw.FT_Weekday),
		tu.WeeklyDiff
	) *-1 Wert,
	
	205 AbwKommentarID, #Turnusdifferenz
	
	CAST(IF(@RespectFTG AND fw.FT_Weekday>0,
		CONCAT('von System(2)(-',fw.FT_Weekday,' FTG)'),
		'von System(2)'
	) AS CHAR) ManKommentar,
	
	CURRENT_DATE DateCalc,
	NOW() DateUpdate
FROM (
	#GET TURNUS WITH ENDS
	SELECT
	    t.Id TurnusID, 
	    t.Beginn, 
	    IF(t.Ende<=DATE(@Ende),t.Ende,DATE(@Ende)) Ende,
	    t.WeeklyDiff
    FROM turnus t
    WHERE t.MitarbeiterID=@MitarbeiterId AND t.IsWeeklyDiff=1 AND t.Beginn<=@Ende
    ORDER BY t.beginn
 ) tu
JOIN (
	SELECT
		DATE_ADD(@Beginn, INTERVAL (n3.num*100+n2.num*10+n1.num)*7 DAY) Sunday
	FROM  (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n1,
	      (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n2,
	      (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n3
) s ON s.Sunday BETWEEN tu.Beginn AND tu.Ende
LEFT JOIN vw_feiertage_weeks fw ON fw.StartOfWeek = ADDDATE(s.Sunday,-6) /*Get the monday*/
HAVING Wert<>0
;
             
        "

    ''' <summary>
    ''' Gives one row per day of deviation entries. Netto_SumTag counts only rows with GrundID&lt;=1
    ''' and a job that is not AllIn, or rows whose reason is marked Ist_ISTZeit. Diff subtracts the
    ''' planned turnus time for that day, and the plan counts as 0 on a holiday. For example, Netto
    ''' 8 against a plan of 7.5 gives Diff 0.5. An open turnus end is treated as 2099-12-31. Deleted
    ''' rows and rows with status 99 are left out.
    ''' </summary>
    Public Shared ReadOnly GetSollOhneTurnus_List As String =
        "


set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
	d.*,
	d.Netto_SumTag - IF(
		ISNULL(f.Id),
		IFNULL(SUM(tut.SollArbeitszeit + tut.LZ50 + tut.LZ75 + tut.LZ100),0),
		0) Diff
FROM (
	SELECT
	    so.ID,
	    DATE(Beginn) AS Tagesdatum,
	    '' as Wochentag,
	    GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn,'%H:%i'),'-',TIME_FORMAT(Ende,'%H:%i'),' (',IFNULL(t.Name,ig.Name),')') ORDER BY Beginn SEPARATOR '\n') AS Zeiten,
	    SollArbeitszeit_SumTag,
	    SollArbeitszeit_SumTag-SUM(SollArbeitszeit + so.LZ50 + so.LZ75 + so.LZ100) as Pause,
	    SUM(IF((so.GrundID <= 1 AND IFNULL(t.AllIn,0)=0) OR ig.Ist_ISTZeit = 1, so.SollArbeitszeit + so.LZ50 + so.LZ75 + so.LZ100,0)) Netto_SumTag,
	    #GROUP_CONCAT(t.Name ORDER BY Beginn SEPARATOR ', ') as Taetigkeiten,
	    #IF(MABestaetigt='1900-01-01','',DATE_FORMAT(MABestaetigt,'%d.%m.%Y')) AS MABestaetigt, 
	    MABestaetigt,
	    #IF(ChefBestaetigt='1900-01-01','',DATE_FORMAT(ChefBestaetigt,'%d.%m.%Y')) AS ChefBestaetigt,
	    ChefBestaetigt,
	    so.Status,
	    '' as StatusFull,
	    Kommentar,
		IFNULL(lu.Name,'') NameUpdate,
	    so.DateUpdate,
	    IFNULL(lc.Name,'') NameCreate, 
	    so.DateCreate
	    
	FROM sollzeiten_ohneturnus AS so
	LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
	LEFT JOIN istgrund AS ig ON so.grundid=ig.id
    LEFT JOIN log_user lu ON lu.Id = so.loguser_Updater 
    LEFT JOIN log_user lc ON lc.Id = so.loguser_Creator 
	WHERE MitarbeiterID=@MitarbeiterID AND so.geloschen=0 AND status<>99
	GROUP BY DATE(Beginn)
	#ORDER BY DATE(Beginn) DESC
) d
LEFT JOIN turnus tu ON tu.MitarbeiterID = @MitarbeiterID AND d.Tagesdatum BETWEEN tu.Beginn AND IFNULL(tu.Ende,'2099-12-31')
LEFT JOIN turnustag tut ON tut.TurnusID = tu.id
	AND tut.TurnusWoche = TURNUSWOCHE(tu.Beginn,tu.Rythmus,d.Tagesdatum)
	AND tut.Tag =         TURNUSTAG(d.Tagesdatum)
LEFT JOIN feiertage f ON f.Datum = d.tagesdatum
GROUP BY d.Tagesdatum
ORDER BY d.Tagesdatum DESC;


"


    ''' <summary>
    ''' Nulls in job and reason are returned as 0 or an empty string. Pause is the day total minus
    ''' the summed SollArbeitszeit of that date's rows that are not marked deleted.
    ''' </summary>
    Public Shared ReadOnly GetSollOhneTurnus_OnDate As String =
        "

set @MitarbeiterID=?;
set @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    so.ID,
    DATE(Beginn) AS Tagesdatum,
    TIME_FORMAT(Beginn,'%H:%i') AS Beginn,
    TIME_FORMAT(Ende,'%H:%i') AS Ende,
    SollArbeitszeit,
    LZ50,
    LZ75,
    LZ100,
    SollArbeitszeit_SumTag,
    SollArbeitszeit_SumTag - (SELECT SUM(SollArbeitszeit) FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@MitarbeiterID AND DATE(Beginn)=@CurrentDate AND Geloschen=0 LIMIT 1) AS Pause,
    IFNULL(TaetigkeitID,0) as TaetigkeitID,
    IFNULL(t.Name,'') as Taetigkeit,
    IFNULL(GrundID,0) as GrundID,
    IFNULL(ig.Name,'') as Grund,
    Kommentar,
    KommentarSichtbarkeit,
    Status   
    
FROM sollzeiten_ohneturnus as so
LEFT JOIN taetigkeit as t ON t.id=so.taetigkeitid
LEFT JOIN istgrund as ig ON ig.id=so.grundid
WHERE so.MitarbeiterID=@MitarbeiterID AND DATE(so.Beginn)=@CurrentDate AND so.Geloschen=0
ORDER BY so.Beginn;
    
        "

    ''' <summary>
    ''' Soft-deletes every row of the day by setting geloschen=2 and records the acting user.
    ''' </summary>
    Public Shared ReadOnly DelSollOhneTurnus_OnDate As String =
        "

set @MitarbeiterID=?;
set @CurrentDate=?;
set @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_ohneturnus
SET geloschen=2,loguser_Updater=@LogUserId,dateupdate=NOW()
WHERE MitarbeiterID=@MitarbeiterID AND DATE(Beginn)=DATE(@CurrentDate);
    
        "

    ''' <summary>
    ''' Takes four parameters in order: employee, range start, range end, status filter. Status 0
    ''' returns every status. Any other value matches that status, and 3 also matches 10, because
    ''' the IF maps 3 to 10 and returns other values unchanged. For example, filter 2 matches only
    ''' status 2, while filter 3 matches 3 and 10. The range test is BETWEEN, so both ends are
    ''' inclusive, and it applies to Beginn only. Soft-deleted rows are excluded. Missing job or
    ''' reason data comes back as 0 or an empty string, except JobID and GrundID, which are returned
    ''' as stored. Newest entries come first.
    ''' </summary>
    Public Shared ReadOnly GetDeviationsBetweenDates As String =
        "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    so.ID,
    so.MitarbeiterID,
    Beginn,
    Ende,
    so.SollArbeitszeit,
    so.LZ50,
    so.LZ75,
    so.lz100,
    so.TaetigkeitID JobID,
	IFNULL(t.Name,'') JobName,
	IFNULL(t.Bereitschaft,0) Bereitschaft,
	IFNULL(t.AllIn,0) AllIn,
    IFNULL(t.Turnus1,0) Turnus1,
	so.GrundID,
    IFNULL(ig.Ist_ISTZeit,0) IsIstZeit,
    MABestaetigt,
    ChefBestaetigt,
    so.Status,
    Kommentar
    
FROM sollzeiten_ohneturnus AS so
LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON so.grundid=ig.id
WHERE MitarbeiterID=@MitarbeiterID
  AND so.geloschen=0 
  AND (@Status=0 OR (status=@Status OR status=IF(@Status=3,10,@Status)))
  AND Beginn BETWEEN @Beginn AND @Ende 
ORDER BY Beginn DESC;

    
        "
    ''' <summary>
    ''' Uses the same filters as GetDeviationsBetweenDates but for all employees of a company,
    ''' grouped by employee.
    ''' </summary>
    Public Shared ReadOnly GetDeviationsBetweenDatesCompany As String =
        "

SET @CompanyID=?;
SET @Beginn=?;
SET @Ende=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    so.ID,
    so.MitarbeiterID,
    Beginn,
    Ende,
    so.SollArbeitszeit,
    so.LZ50,
    so.LZ75,
    so.lz100,
    so.TaetigkeitID JobID,
	IFNULL(t.Name,'') JobName,
	IFNULL(t.Bereitschaft,0) Bereitschaft,
	IFNULL(t.AllIn,0) AllIn,
    IFNULL(t.Turnus1,0) Turnus1,
	so.GrundID,
    IFNULL(ig.Ist_ISTZeit,0) IsIstZeit,
    MABestaetigt,
    ChefBestaetigt,
    so.Status,
    so.Kommentar
    
FROM sollzeiten_ohneturnus AS so
JOIN mitarbeiter m ON so.mitarbeiterid=m.id
LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON so.grundid=ig.id
WHERE m.FirmaID=@CompanyID
  AND so.geloschen=0 
  AND (@Status=0 OR (status=@Status OR status=IF(@Status=3,10,@Status)))
  AND Beginn BETWEEN @Beginn AND @Ende 
ORDER BY so.mitarbeiterid,Beginn DESC;

    
        "
    ''' <summary>
    ''' Saving over an existing ID sets Geloschen back to 0, so a soft-deleted row is restored. The
    ''' creator fields are kept on update.
    ''' </summary>
    Public Shared ReadOnly SetSollOhneTurnus As String =
        "

set @ID=?;
set @MitarbeiterID=?;
set @SollArbeitszeit=?;
set @LZ50=?;
set @LZ75=?;
set @LZ100=?;
set @SollArbeitszeit_SumTag=?;
set @Beginn=?;
set @Ende=?;
set @TaetigkeitID=?;
set @GrundID=?;
set @MABestaetigt=?;
set @ChefBestaetigt=?;
set @Kommentar=?;
set @KommentarSichtbarkeit=?;
set @Status=?;
set @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO sollzeiten_ohneturnus 
    (
        ID, 
        MitarbeiterID, 
        SollArbeitszeit, 
        LZ50,
        LZ75,
        LZ100,
        SollArbeitszeit_SumTag,
        Beginn, 
        Ende, 
        TaetigkeitID, 
        GrundID,
        MABestaetigt,
        ChefBestaetigt,
        Kommentar,
        KommentarSichtbarkeit,
        Status,
        Geloschen,
        loguser_Updater,
        dateupdate, 
        loguser_Creator,
        datecreate
    )
VALUES 
    (
        @ID, 
        @MitarbeiterID, 
        @SollArbeitszeit, 
        @LZ50,
        @LZ75,
        @LZ100,
        @SollArbeitszeit_SumTag,
        @Beginn, 
        @Ende, 
        @TaetigkeitID, 
        @GrundID,
        @MABestaetigt,
        @ChefBestaetigt,
        @Kommentar,
        @KommentarSichtbarkeit,
        @Status,
        0,
        @LogUserId,
        NOW(),
        @LogUserId,
        NOW()
    )
ON DUPLICATE KEY UPDATE 
    sollarbeitszeit=@Sollarbeitszeit, 
    lz50=@lz50,
    lz75=@lz75,
    lz100=@lz100,
    Sollarbeitszeit_SumTag=@Sollarbeitszeit_SumTag,
    beginn=@Beginn, 
    ende=@Ende, 
    taetigkeitid=@TaetigkeitID,
    GrundID=@GrundID,
    MABestaetigt=@MABestaetigt,
    ChefBestaetigt=@ChefBestaetigt,
    Kommentar=@Kommentar,
    KommentarSichtbarkeit=@KommentarSichtbarkeit,
    Status=@Status,
    Geloschen=0, 
    loguser_Updater=@LogUserId,
    dateupdate=NOW();

/*UPDATE OTHER Sull_SumTag ON OTHER DAYS

UPDATE sollzeiten_ohneturnus
SET 
    SollArbeitszeit_SumTag=@SollArbeitszeit_SumTag
WHERE MitarbeiterID=@MitarbeiterID AND DATE(Beginn)=DATE(@Beginn) AND geloschen=0;*/
             
        "
    ''' <summary>
    ''' Shows only statuses 1, 2 and 10, one row per employee and day. The 1900-01-01 dates are
    ''' returned as NULL. Jobs belonging to another company get that company's short name appended.
    ''' </summary>
    Public Shared ReadOnly GetSollOhneTurnus_ChefList As String =
        "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	m.ID as MitarbeiterID,  
	CONCAT(m.Nachname,' ',m.Vorname) as Name,
	IFNULL(f.Name,'') Funktion,
	DATE(Beginn) AS Tagesdatum,
	'' as Wochentag,
	
	GROUP_CONCAT(CONCAT(
		TIME_FORMAT(Beginn,'%H:%i'),'-',
		TIME_FORMAT(Ende,'%H:%i'),' (',
		IFNULL(t.Name,ig.Name),
		#' -> ',ISNULL(t.name) , IFNULL(t.FirmaID=@FirmaId,'3'),
		IF(ISNULL(t.name) OR t.FirmaID=@FirmaId,'',CONCAT(' - ',fi.Short)),
		')'
	) ORDER BY Beginn SEPARATOR '\n') AS Zeiten,
	
	SollArbeitszeit_SumTag,
	so.Kommentar,
	#IF(MABestaetigt='1900-01-01','',DATE_FORMAT(MABestaetigt,'%d.%m.%Y')) AS MABestaetigt, 
	IF(MABestaetigt='1900-01-01',NULL,MABestaetigt) AS MABestaetigt, 
	#IF(ChefBestaetigt='1900-01-01','',DATE_FORMAT(ChefBestaetigt,'%d.%m.%Y')) AS ChefBestaetigt,
	IF(ChefBestaetigt='1900-01-01',NULL,ChefBestaetigt) AS ChefBestaetigt,
	so.Status,
	'' AS StatusFull

FROM sollzeiten_ohneturnus AS so
JOIN mitarbeiter as m ON so.mitarbeiterid=m.id
LEFT JOIN funktion as f ON f.id = m.Funktionid
LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON so.grundid=ig.id
LEFT JOIN firma AS fi ON t.FirmaID = fi.id
WHERE m.FirmaID=@FirmaID AND so.geloschen=0 AND m.geloschen=0 AND so.status IN (1,2,10)
GROUP BY DATE(beginn),so.mitarbeiterid
ORDER BY DATE(beginn) DESC;

        "

    ''' <summary>
    ''' Applies to every non-deleted row of that employee and day. For status below 3 or status 5,
    ''' ChefBestaetigt is reset to 1900-01-01. Status 3 stamps NOW() only if no date is set yet, so
    ''' a second approval keeps the first date.
    ''' </summary>
    Public Shared ReadOnly SetSollOhneTurnus_Status As String =
        "

set @MitarbeiterID=?;
set @Tagesdatum=?;
set @Status=?;

set @Aktion_log=?;
set @LogUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_ohneturnus 
    SET status=@status,
    /*Wenn Status ChefAbgelehnt*/
    ChefBestaetigt=
        IF(@Status<3 OR @Status=5,
            DATE('1900-01-01'),
            IF(@Status=3 AND ChefBestaetigt=DATE('1900-01-01'),Now(),ChefBestaetigt)    
        ),
    LetzteAktion=@Aktion_log,
    loguser_Updater=@LogUserId,
    DateUpdate=Now()
WHERE mitarbeiterid=@MitarbeiterID AND DATE(Beginn)=@Tagesdatum AND geloschen=0;
             
             
        "

    ''' <summary>
    ''' Uses the same status and approval-date rules as SetSollOhneTurnus_Status, and also
    ''' overwrites Kommentar on every row of the day.
    ''' </summary>
    Public Shared ReadOnly SetSollOhneTurnus_StatusMitKommentar As String =
        "

set @MitarbeiterID=?;
set @Tagesdatum=?;
set @Status=?;
set @Kommentar=?;

set @Aktion_log=?;
set @LoguserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_ohneturnus 
    SET status=@status,
    /*Wenn Status ChefAbgelehnt*/
    ChefBestaetigt=
        IF(@Status<3 OR @Status=5,
            DATE('1900-01-01'),
            IF(@Status=3 AND ChefBestaetigt=DATE('1900-01-01'),Now(),ChefBestaetigt)    
        ),
    Kommentar=@Kommentar,
    LetzteAktion=@Aktion_log,
    loguser_Updater=@LogUserid,
    DateUpdate=Now()
WHERE mitarbeiterid=@MitarbeiterID AND DATE(Beginn)=@Tagesdatum AND geloschen=0;
             
             
        "
End Class
End Namespace
