/*
 * SQL texts that fetch roster inputs over a date range: repeated deviations with their slots,
 * one-off deviations, absences, and the regular rota expanded to one row per day. Each text exists
 * in two forms. One covers every employee of a company through @FirmaID and a mitarbeiter join.
 * The ByUID twin returns the same columns but filters directly on one employee ID. Each text binds
 * its positional ? parameters into session variables before the header marker.
 */
namespace Chronos.CSQLCmd
{
    public static class DienstplanV3
    {

public static readonly string GetDevRep = @"


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ZYKLISCHE ABWEICHUNGEN
SELECT
    EV.ID,
    EV.MitarbeiterID,
    EM1.Date_Start,
    EM1.Date_End,
    EM1.Repeat_Interval,
	Time_Start,
	Time_End,
	el.TaetigkeitID,
	el.GrundID
FROM `sz_Deviation_rep` EV
JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
LEFT JOIN istgrund ig ON ig.id=EL.grundid
JOIN mitarbeiter m ON m.id=EV.MitarbeiterID AND m.FirmaID=@FirmaID
WHERE EV.geloschen=0
  AND (EV.Status=3 OR EV.Status=10)
  AND EM1.Date_Start <=@Ende AND EM1.Date_End>=@Beginn
#GROUP BY EV.ID
ORDER BY MitarbeiterID,EM1.Date_Start DESC,Time_Start DESC

;



";


public static readonly string GetDevOnce = @"


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWEICHUNGEN
SELECT
   MitarbeiterID,
   Beginn,
   Ende,
   sz.TaetigkeitID,
   sz.GrundID
   
FROM sollzeiten_ohneturnus sz
JOIN mitarbeiter m ON sz.mitarbeiterid=m.id AND m.firmaid=@Firmaid
LEFT JOIN taetigkeit t ON sz.TaetigkeitID=t.ID 
WHERE sz.Beginn BETWEEN @Beginn AND ADDDATE(@Ende,1)
  AND /*GrundID=0 AND*/ m.Geloschen=0 
  AND sz.Geloschen=0 
  AND (sz.status=3 OR sz.status=10) 
ORDER BY MitarbeiterID



";


public static readonly string GetAbsence = @"

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWESENHEITEN
SELECT
    s1.ID,
    s1.mitarbeiterid,
    s1.beginn,
    s1.ende,
    s1.grundid,
    s1.status
FROM sollzeiten_abwesend AS s1
JOIN mitarbeiter AS m ON s1.MitarbeiterID=m.ID AND m.FirmaID=@FirmaID
WHERE m.Geloschen=0
  AND s1.Beginn <= @Ende 
  AND s1.Ende >= @Beginn
  AND s1.geloschen=0 
  AND (s1.status=2 OR s1.status=10 OR s1.status=99)
ORDER BY MitarbeiterID,s1.Beginn DESC
;



       ";

public static readonly string GetTurnus = @"


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#SOLLZEIT
SELECT
	ma.MitarbeiterID,
    a.Tagesdatum,  
    tt.Beginn,
    tt.Ende,
 	tt.TaetigkeitID,
	
	IFNULL(f.Name,'') as Feiertag,     
    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day243112 
FROM (
	SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
	FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum #AND ISNULL(f.Id)
CROSS JOIN (SELECT ID as MitarbeiterID,Nachname,Austrittsdatum FROM mitarbeiter WHERE FirmaID=@FIrmaID AND mitarbeiter.geloschen=0) AS ma  
LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID AND IF(Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,Austrittsdatum)>=a.Tagesdatum
	    AND t.id= (SELECT id FROM turnus 
	                        WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=a.Tagesdatum 
	                        ORDER BY beginn DESC, id DESC LIMIT 1)
	JOIN turnustag tt ON t.id=tt.TurnusID
						AND tt.TurnusWoche = (MOD(FLOOR((DATEDIFF(a.Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1)
						AND tt.Tag = (MOD(DAYOFWEEK(a.Tagesdatum) +5,7)+1)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE a.Tagesdatum <= DATE(@Ende)
ORDER BY MitarbeiterID
;



";


/// <summary>
/// Same as GetDevRep for one employee. Without the mitarbeiter join no company is checked, and rows
/// are ordered by newest range first, then latest slot first.
/// </summary>
public static readonly string GetDevRepByUID = @"


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#ZYKLISCHE ABWEICHUNGEN
SELECT
    EV.ID,
    EV.MitarbeiterID,
    EM1.Date_Start,
    EM1.Date_End,
    EM1.Repeat_Interval,
	Time_Start,
	Time_End,
	el.TaetigkeitID,
	el.GrundID
FROM `sz_Deviation_rep` EV
JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
LEFT JOIN istgrund ig ON ig.id=EL.grundid
WHERE EV.geloschen=0 AND EV.MitarbeiterID=@UID
  AND (EV.Status=3 OR EV.Status=10)
  AND EM1.Date_Start <=@Ende AND EM1.Date_End>=@Beginn
#GROUP BY EV.ID
ORDER BY EM1.Date_Start DESC,Time_Start DESC

;



";


/// <summary>
/// Same as GetDevOnce for one employee, but without the employee's Geloschen check and without
/// ordering.
/// </summary>
public static readonly string GetDevOnceByUID = @"


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#ABWEICHUNGEN
SELECT
   MitarbeiterID,
   Beginn,
   Ende,
   sz.TaetigkeitID,
   sz.GrundID
   
FROM sollzeiten_ohneturnus sz
LEFT JOIN taetigkeit t ON sz.TaetigkeitID=t.ID 
WHERE sz.MitarbeiterID = @UID
  AND sz.Beginn BETWEEN @Beginn AND ADDDATE(@Ende,1)
  AND sz.Geloschen=0 
  AND (sz.status=3 OR sz.status=10) 



";


/// <summary>
/// Same as GetAbsence for one employee, but without the employee's Geloschen check and without
/// ordering.
/// </summary>
public static readonly string GetAbsenceByUID = @"

SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWESENHEITEN
SELECT
    s1.ID,
    s1.mitarbeiterid,
    s1.beginn,
    s1.ende,
    s1.grundid,
    s1.status
FROM sollzeiten_abwesend AS s1
WHERE s1.MitarbeiterID=@UID
  AND s1.Beginn <= @Ende 
  AND s1.Ende >= @Beginn
  AND s1.geloschen=0
  AND (s1.status=2 OR s1.status=10 OR s1.status=99)
;



       ";

/// <summary>
/// Same day expansion for one non-deleted employee, returned unordered. Weekdays map from 1 for
/// Monday to 7 for Sunday through MOD(DAYOFWEEK+5,7)+1. TurnusWoche counts whole weeks from the
/// Monday of the rota's start week, modulo rythmus, starting at 1. For a rota starting on a
/// Wednesday (offset 2) with rythmus 2, the Sunday four days later is week 1, since (4+2)/7 floors
/// to 0. The following Monday is week 2, since (5+2)/7 = 1.
/// </summary>
public static readonly string GetTurnusByUID = @"


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#SOLLZEIT
SELECT
	ma.MitarbeiterID,
    a.Tagesdatum,  
    tt.Beginn,
    tt.Ende,
 	tt.TaetigkeitID,
	
	IFNULL(f.Name,'') as Feiertag,     
    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day243112 
FROM (
	SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
	FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum #AND ISNULL(f.Id)
JOIN (SELECT ID as MitarbeiterID,Nachname,Austrittsdatum FROM mitarbeiter WHERE ID=@UID AND mitarbeiter.geloschen=0) AS ma  
LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID AND IF(Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,Austrittsdatum)>=a.Tagesdatum
	    AND t.id= (SELECT id FROM turnus 
	                        WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=a.Tagesdatum 
	                        ORDER BY beginn DESC, id DESC LIMIT 1)
	JOIN turnustag tt ON t.id=tt.TurnusID
						AND tt.TurnusWoche = (MOD(FLOOR((DATEDIFF(a.Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1)
						AND tt.Tag = (MOD(DAYOFWEEK(a.Tagesdatum) +5,7)+1)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE a.Tagesdatum <= DATE(@Ende)
;



";



    }
}
