/*
 * Holds the MySQL text of each statement on turnus headers, their turnustag lines, the weekly
 * difference rows posted into abwkonten, and the sollzeiten_ohneturnus entries for days outside a
 * turnus. Each string opens with set lines that copy the positional ? values, in order, into
 * session variables, then a marker line that the leading # makes a MySQL comment. The statements
 * after it take their inputs from those variables. The header upserts return the row ID that the
 * turnustag statements take as TurnusID.
 */
using System;

namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Static readonly strings, built once and shared; values must be bound in the exact order of a
    /// string's set lines, since ? placeholders are positional.
    /// </summary>
    public static class Turnus
    {
        #region "String"

            #region "Turnus"

                             
                /// <summary>
                /// Picks the employee's turnus with the latest Beginn not after the server's
                /// current time, the higher id winning a tie on Beginn. Future headers are skipped,
                /// and an employee with none started yields an empty result.
                /// </summary>
                public static readonly string GetActualTurnusHeaderID =

                    @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id FROM turnus 
WHERE mitarbeiterid=@MitarbeiterID AND Beginn<=NOW() 
ORDER BY beginn DESC, id DESC LIMIT 1;

        ";

                /// <summary>
                /// Reads one header by id; an unknown id gives an empty result. It returns neither
                /// the stored end nor KVitem.
                /// </summary>
                public static readonly string GetTurnusHeader =

                    @"

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, Beginn, Rythmus, Wochenstunden FROM turnus 
WHERE id=@ID 
ORDER BY beginn DESC, id DESC LIMIT 1;

        ";


                /// <summary>
                /// ID 0 or an unknown ID inserts, an existing ID updates. The trailing SELECT
                /// returns the ID of the row written.
                /// </summary>
                public static readonly string SetTurnusHeader =

                    @"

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
        
        ";




                public static readonly string DelOldTurnus =

                    @"

set @TurnusID=?;
set @DeleteHeader=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM turnustag WHERE turnusid=@TurnusID;
#1= Löschen, 0= Nicht löschen
DELETE FROM turnus WHERE id=@TurnusID AND @DeleteHeader=1;
             
        ";

                /// <summary>
                /// Upsert for one line. On a duplicate key only times, day total and TaetigkeitID
                /// change; turnusid, turnuswoche and tag keep their stored values. No ID is
                /// returned, and WeekOrder and LZ50 to LZ100 are not written.
                /// </summary>
                public static readonly string SetTurnusDetails =
                    
                    @"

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
             
        ";

                /// <summary>
                /// Started headers with Abgeschlossen=0, newest first. Ende is derived: the day
                /// before the employee's next later Beginn, so a next start on a Monday ends this
                /// turnus on the Sunday before; with no later header it is Beginn plus 50 years.
                /// The later header counts even if it is future or closed.
                /// </summary>
                public static readonly string GetOpenTurnusHeaders =

                    @"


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


        ";

                /// <summary>
                /// One week of a turnus, sorted by day and then start time. Turnuswoche is matched
                /// exactly, so a week number with no stored lines returns nothing.
                /// </summary>
                public static readonly string GetTurnusLinesOneWeek =

                    @"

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

        ";



                /// <summary>
                /// Every header of the employee, future and closed ones included, newest first,
                /// with no end.
                /// </summary>
                public static readonly string GetTurnusList =

                    @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT t.ID,
       t.Beginn,
       t.Rythmus, 
       t.Wochenstunden
FROM turnus as t
WHERE mitarbeiterid=@MitarbeiterID
ORDER BY Beginn DESC;

        ";

                /// <summary>
                /// The LEFT JOINs keep headers without lines, whose COUNT(tt.id) is 0, and headers
                /// without a kvitems match, whose KV is NULL. Grouping is by Beginn, so two headers
                /// sharing a Beginn merge into one row with their lines counted together.
                /// </summary>
                public static readonly string GetTurnusList_V2 =

                    @"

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

        ";

                /// <summary>
                /// Counts lines using the given TaetigkeitID across all headers; COUNT yields one
                /// row, 0 when none match.
                /// </summary>
                public static readonly string GetTurnuslinesByJob_Count =

                    @"

set @JobID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM turnustag as t
WHERE taetigkeitid=@JobID;

        ";


                /// <summary>
                /// Sorted by day and start time only, so lines of different weeks on the same day
                /// interleave; Sollarbeitszeit_SumTag is not selected.
                /// </summary>
                public static readonly string GetTurnusLinesFromTurnus =

                    @"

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

        ";



                public static readonly string GetSollZeiten_OnDate =

                    @"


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
SELECT MOD(DAYOFWEEK(@CurrentDate) +5,7)+1 INTO @Turnustag;

/*#Turnuswoche_WithOut_Calc*/
SELECT
      (MOD(FLOOR((DATEDIFF(@CurrentDate,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1) INTO @Turnuswoche_WithOut_Calc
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
       ta.Bereitschaft 
FROM turnustag as tt
JOIN turnus as t ON t.id=tt.turnusID
JOIN taetigkeit as ta ON tt.TaetigkeitID=ta.Id 
WHERE t.id=@Turnusid AND tt.Tag=@Turnustag AND tt.Turnuswoche=@Turnuswoche_WithOut_Calc
ORDER BY tt.beginn Asc;


        ";





            #endregion
            #region "TurnusV3"

                /// <summary>
                /// One row per header and line, newest header first, lines in WeekOrder, Tag,
                /// Beginn order. The LEFT JOIN keeps a header without lines as one row whose tt_
                /// columns are 0 or midnight, so tt_ID 0 marks it. t_Ende is the stored column
                /// without a default.
                /// </summary>
                public static readonly string GetTurnusse =

                    @"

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

    t.KVitem as t_KVitem,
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

        ";


                public static readonly string GetTurnusseBetweenDates =

                    @"

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    t.id AS t_ID,
    t.Beginn AS t_Beginn,
    IFNULL(t.ende,ADDDATE(CURDATE(), INTERVAL 50 YEAR)) AS t_Ende,
    t.Rythmus AS t_Rythmus,
    t.Wochenstunden AS t_Wochenstunden,
    t.IsWeeklyDiff,
    t.WeeklyDiff,  
    t.UseWorkWeeks AS t_UseWorkWeeks,

    t.KVitem as t_KVitem,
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
  AND (@Beginn<t.Ende OR t.Ende IS NULL) AND @Ende>t.Beginn
ORDER BY t.beginn,tt.WeekOrder,tt.Tag,tt.Beginn;

        ";

                /// <summary>
                /// The inner JOIN means a turnus without lines returns no rows at all, header
                /// included. Lines are sorted by Turnuswoche rather than WeekOrder.
                /// </summary>
                public static readonly string GetTurnus_MAKopie =

                    @"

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

      t.KVitem as t_KVitem,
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
JOIN turnustag as tt ON t.id=tt.turnusid
WHERE t.ID=@TurnusID 
ORDER BY tt.turnuswoche,tt.tag,tt.beginn;

        ";


            #endregion
            #region "Turnus_SET_NEW"


                public static readonly string SetTurnusHeaderV3 =

                    @"

SET @TurnusID=?;
SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Rythmus=?;
SET @Wochenstunden=?;
SET @IsWeeklyDiff=?;
SET @WeeklyDiff=?;
SET @UseWorkWeeks=?;
SET @KVitem=?;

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
    dateupdate=NOW(); 

#Select TurnusID
SELECT CONVERT(IF(@TurnusID<>0,@TurnusID,LAST_INSERT_ID()),SIGNED);
        
        ";





            

                /// <summary>
                /// Runs sp_SetTurnusEnds for one employee; the Ende column GetTurnusse reads is not
                /// filled by SetTurnusHeaderV3.
                /// </summary>
                public static readonly string SetTurnusEnds =

                    @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetTurnusEnds(@MitarbeiterID);
             
        ";

                public static readonly string SetTurnusLinesV3 =

                    @"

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
             
        ";

            

                public static readonly string GetKV_OnDate =

                    @"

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

        ";


                public static readonly string SetTurnusDiffLines =

                    @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @Beginn=(SELECT Beginn FROM turnus WHERE MitarbeiterID=@MitarbeiterID ORDER BY Beginn ASC LIMIT 1);
SET @Beginn=DATE_ADD(@Beginn,INTERVAL (6-WEEKDAY(@Beginn)) DAY);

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
	s.Sunday Tagesdatum,
	tu.WeeklyDiff*-1 Wert,
	205 AbwKommentarID, #Turnusdifferenz
	'von System(2)' ManKommentar,
	CURRENT_DATE DateCalc,
	NOW() DateUpdate
FROM
    #GET TURNUS WITH ENDS
	(SELECT
	    t.Id TurnusID, 
	    t.Beginn,
	    IFNULL(t.Ende,NOW()) Ende,
	    t.WeeklyDiff
    FROM turnus t
    WHERE t.MitarbeiterID=@MitarbeiterID AND t.IsWeeklyDiff=1
    ORDER BY t.beginn) tu
JOIN (
	SELECT
		DATE_ADD(@Beginn, INTERVAL (n3.num*100+n2.num*10+n1.num)*7 DAY) Sunday
	FROM  (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n1,
	      (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n2,
	      (SELECT 0 num UNION ALL SELECT 1 UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7 UNION ALL SELECT 8 UNION ALL SELECT 9) n3
) s ON s.Sunday BETWEEN tu.Beginn AND tu.Ende

;
             
        ";


            #endregion
            #region "Soll_ohne_Turnus"


                /// <summary>
                /// One row per day, newest first, of entries neither deleted nor status 99. Zeiten
                /// lists the day's entries in start order, one per line, as start-end plus the
                /// taetigkeit name or else the istgrund name. Pause subtracts the summed
                /// SollArbeitszeit from the day total: 480 minus 240 and 210 gives 30.
                /// Non-aggregated columns such as ID and Status come from one row of the day.
                /// </summary>
                public static readonly string GetSollOhneTurnus_List =

                    @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    so.ID,
    DATE(Beginn) AS Tagesdatum,
    '' as Wochentag,
    GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn,'%H:%i'),'-',TIME_FORMAT(Ende,'%H:%i'),' (',IFNULL(t.Name,ig.Name),')') ORDER BY Beginn SEPARATOR '\n') AS Zeiten,
    SollArbeitszeit_SumTag,
    SollArbeitszeit_SumTag-SUM(SollArbeitszeit) as Pause,
    #GROUP_CONCAT(t.Name ORDER BY Beginn SEPARATOR ', ') as Taetigkeiten,
    #IF(MABestaetigt='1900-01-01','',DATE_FORMAT(MABestaetigt,'%d.%m.%Y')) AS MABestaetigt, 
    MABestaetigt,
    #IF(ChefBestaetigt='1900-01-01','',DATE_FORMAT(ChefBestaetigt,'%d.%m.%Y')) AS ChefBestaetigt,
    ChefBestaetigt,
    so.Status,
    '' as StatusFull,
    Kommentar
    
FROM sollzeiten_ohneturnus AS so
LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON so.grundid=ig.id
WHERE MitarbeiterID=@MitarbeiterID AND so.geloschen=0 AND status<>99
GROUP BY DATE(Beginn)
ORDER BY DATE(Beginn) DESC;

    
        ";


                /// <summary>
                /// Pause is the day total minus the summed SollArbeitszeit of the day's rows that
                /// are not marked deleted, the same rows the query returns.
                /// </summary>
                public static readonly string GetSollOhneTurnus_OnDate =

                    @"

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
    Status   
    
FROM sollzeiten_ohneturnus as so
LEFT JOIN taetigkeit as t ON t.id=so.taetigkeitid
LEFT JOIN istgrund as ig ON ig.id=so.grundid
WHERE so.MitarbeiterID=@MitarbeiterID AND DATE(so.Beginn)=@CurrentDate AND so.Geloschen=0
ORDER BY so.Beginn;
    
        ";


                public static readonly string DelSollOhneTurnus_OnDate =

                    @"

set @MitarbeiterID=?;
set @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_ohneturnus
SET geloschen=2
WHERE MitarbeiterID=@MitarbeiterID AND DATE(Beginn)=DATE(@CurrentDate);
    
        ";


                public static readonly string GetDeviationsBetweenDates =

                    @"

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

    
        ";



                /// <summary>
                /// Same status and date rules per company via mitarbeiter.FirmaID; entries without
                /// an employee row are dropped. Sorted by employee, then newest first.
                /// </summary>
                public static readonly string GetDeviationsBetweenDatesCompany =

                    @"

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

    
        ";


                /// <summary>
                /// Upsert with no ID returned. Saving always sets Geloschen=0, so writing a deleted
                /// entry's ID restores it. MitarbeiterID is not updated, and other rows of the same
                /// day keep their own SollArbeitszeit_SumTag.
                /// </summary>
                public static readonly string SetSollOhneTurnus =

                    @"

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
set @Status=?;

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
        Status,
        Geloschen,
        dateupdate, 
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
        @Status,
        0,
        NOW(),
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
    Status=@Status,
    Geloschen=0, 
    dateupdate=NOW();

/*UPDATE OTHER Sull_SumTag ON OTHER DAYS

UPDATE sollzeiten_ohneturnus
SET 
    SollArbeitszeit_SumTag=@SollArbeitszeit_SumTag
WHERE MitarbeiterID=@MitarbeiterID AND DATE(Beginn)=DATE(@Beginn) AND geloschen=0;*/
             
        ";

                /// <summary>
                /// One row per day and employee for non-deleted employees' entries with status 1, 2
                /// or 10. The placeholder date 1900-01-01 is returned as NULL. Employee order
                /// within a day is not fixed.
                /// </summary>
                public static readonly string GetSollOhneTurnus_ChefList =

                    @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
     m.ID as MitarbeiterID,  
     CONCAT(m.Nachname,' ',m.Vorname) as Name,
     DATE(Beginn) AS Tagesdatum,
     '' as Wochentag,
     GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn,'%H:%i'),'-',TIME_FORMAT(Ende,'%H:%i'),' (',IFNULL(t.Name,ig.Name),')') ORDER BY Beginn SEPARATOR '\n') AS Zeiten,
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
LEFT JOIN taetigkeit AS t ON so.taetigkeitid=t.id
LEFT JOIN istgrund AS ig ON so.grundid=ig.id
WHERE m.FirmaID=@FirmaID AND so.geloschen=0 AND m.geloschen=0 AND (so.status=1 OR so.status=2 OR so.status=10)
GROUP BY DATE(beginn),mitarbeiterid
ORDER BY DATE(beginn) DESC;

        ";


                /// <summary>
                /// Updates every non-deleted entry of the employee on that day and logs editor and
                /// action. ChefBestaetigt: status below 3 or exactly 5 resets it to 1900-01-01; 3
                /// stamps NOW() only if still 1900-01-01, so a repeated 3 keeps the first time; 4
                /// or above 5 keep the stored value.
                /// </summary>
                public static readonly string SetSollOhneTurnus_Status =

                    @"

set @MitarbeiterID=?;
set @Tagesdatum=?;
set @Status=?;

set @Bearbeiter_log=?;
set @Aktion_log=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_ohneturnus 
    SET status=@status,
    /*Wenn Status ChefAbgelehnt*/
    ChefBestaetigt=
        IF(@Status<3 OR @Status=5,
            DATE('1900-01-01'),
            IF(@Status=3 AND ChefBestaetigt=DATE('1900-01-01'),Now(),ChefBestaetigt)    
        ),
    LetzterBearbeiter=@Bearbeiter_log,
    LetzteAktion=@Aktion_log,
    DateUpdate=Now()
WHERE mitarbeiterid=@MitarbeiterID AND DATE(Beginn)=@Tagesdatum AND geloschen=0;
             
             
        ";

                /// <summary>
                /// Same status and ChefBestaetigt rules, and overwrites Kommentar on every matched
                /// row of the day.
                /// </summary>
                public static readonly string SetSollOhneTurnus_StatusMitKommentar =

                    @"

set @MitarbeiterID=?;
set @Tagesdatum=?;
set @Status=?;
set @Kommentar=?;

set @Bearbeiter_log=?;
set @Aktion_log=?;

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
    LetzterBearbeiter=@Bearbeiter_log,
    LetzteAktion=@Aktion_log,
    DateUpdate=Now()
WHERE mitarbeiterid=@MitarbeiterID AND DATE(Beginn)=@Tagesdatum AND geloschen=0;
             
             
        ";



            #endregion

        #endregion 
    }
}
