/*
 * Holds the MySQL query texts for a set of staff reports and balances. Every query first copies
 * its positional ? parameters into session variables through SET lines, so callers must bind the
 * values in the order those lines appear. After the marker line comes the query itself, which
 * reads @-variables only. Most reports filter to non-deleted employees of one firm (@FirmaID)
 * whose entry date is not after the period end. They total time from the abwkonten and istzeiten
 * tables.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Contains only immutable SQL strings and no logic, so changing a report means editing its
    /// text and keeping the SET order in step with the caller's parameters.
    /// </summary>
    public static class Auswertungen
    {
        public static readonly string GetKrankliste_OLD = @"

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


# Krank  ... 2
# ZA     ... 3
# Arzt   ... 4
# Urlaub ... 6

SELECT 
       m.id as mID,
       m.Nachname,
       m.Vorname,
       f.Name as Funktion,
       IFNULL(sf_GetAbwGrundSaldo_ByID_V8(m.ID,2,'1900-01-01',@Ende),0)-IFNULL(sf_GetAbwGrundSaldo_ByID_V8(m.ID,2,'1900-01-01',@Beginn),0) AS `Krank`, 
       IFNULL(sf_GetAbwGrundSaldo_ByID_V8(m.ID,4,'1900-01-01',@Ende),0)-IFNULL(sf_GetAbwGrundSaldo_ByID_V8(m.ID,4,'1900-01-01',@Beginn),0) AS `Arzt`
FROM mitarbeiter AS m
JOIN funktion AS f ON m.funktionid=f.id
WHERE m.FirmaID=@FirmaID AND m.geloschen=0
ORDER BY m.Nachname;


        ";

        /// <summary>
        /// For reasons 2 (Krank) and 4 (Arzt), each derived table adds abwkonten values in the
        /// range to istzeiten time. The istzeiten time is ISTZeit plus LZ50, LZ75 and LZ100,
        /// multiplied by -1. For example, an account value of 8 plus an istzeiten row of 3 + 1
        /// gives 8 - 4 = 4. UNION ALL followed by GROUP BY UID gives one row per employee, so the
        /// outer SUM does not multiply the values. Because of the LEFT JOIN, employees with no
        /// entries stay in the list with NULL totals.
        /// </summary>
        public static readonly string GetKrankliste = @"

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# Krank       ... 2
# ZA          ... 3
# Arzt        ... 4
# Urlaub      ... 6
# Pflegeurlaub ...7


SELECT
    m.id as mID,
    m.Nachname,
    m.Vorname,
    IFNULL(f.Name,'') as Funktion,
#IFNULL(krk.Wert,0) Krank,
#IFNULL(arz.Wert,0) Arzt
    SUM(krk.Wert) Krank,
    SUM(arz.Wert) Arzt

FROM mitarbeiter m
LEFT JOIN funktion AS f ON m.funktionid=f.id

LEFT JOIN
    (
      SELECT UID, SUM(Wert) Wert FROM (
        SELECT 
            a.MitarbeiterID UID,
            SUM(Wert) Wert
        FROM abwkonten AS a
        WHERE a.GrundID=2 #Krank
            AND a.Geloschen=0
            AND a.Tagesdatum BETWEEN @Beginn AND @Ende
        GROUP BY a.MitarbeiterID
    UNION ALL 
        SELECT
            i.MitarbeiterID,
            #LAGEZUSCHLÄGE ADDIEREN
            SUM(IFNULL((ISTZeit + LZ50 + LZ75 + LZ100) * -1,0))
        FROM istzeiten AS i
        WHERE i.GrundID=2 #Krank
            AND Beginn BETWEEN @Beginn AND @Ende
        GROUP BY i.MitarbeiterID
      ) AS u GROUP BY UID
    ) AS krk ON m.ID=krk.UID
LEFT JOIN
    (
      SELECT UID, SUM(Wert) Wert FROM (
        SELECT 
            a.MitarbeiterID UID,
            SUM(Wert) Wert
        FROM abwkonten AS a
        WHERE a.GrundID=4 #Arzt
            AND a.Geloschen=0
            AND a.Tagesdatum BETWEEN @Beginn AND @Ende
        GROUP BY a.MitarbeiterID
    UNION ALL 
        SELECT
            i.MitarbeiterID,
            #LAGEZUSCHLÄGE ADDIEREN
            SUM(IFNULL((ISTZeit + LZ50 + LZ75 + LZ100) * -1,0))
        FROM istzeiten AS i
        WHERE i.GrundID=4 #Arzt
            AND Beginn BETWEEN @Beginn AND @Ende
        GROUP BY i.MitarbeiterID
      ) AS u GROUP BY UID
    ) AS arz ON arz.UID=m.ID
LEFT JOIN
    (
      SELECT UID, SUM(Wert) Wert FROM (
        SELECT 
            a.MitarbeiterID UID,
            SUM(Wert) Wert
        FROM abwkonten AS a
        WHERE a.GrundID=7 #Pflegeurlaub
            AND a.Geloschen=0
            AND a.Tagesdatum BETWEEN @Beginn AND @Ende
        GROUP BY a.MitarbeiterID
    UNION ALL 
        SELECT
            i.MitarbeiterID,
            #LAGEZUSCHLÄGE ADDIEREN
            SUM(IFNULL((ISTZeit + LZ50 + LZ75 + LZ100) * -1,0))
        FROM istzeiten AS i
        WHERE i.GrundID=7 #Pflegeurlaub
            AND Beginn BETWEEN @Beginn AND @Ende
        GROUP BY i.MitarbeiterID
      ) AS u GROUP BY UID
    ) AS plf ON plf.UID=m.ID
WHERE m.firmaid=@FIrmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Ende
GROUP BY m.ID
ORDER BY m.Nachname;


        ";


        public static readonly string GetAbwesenheitskontenliste = @"


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# Krank       ... 2
# ZA          ... 3
# Arzt        ... 4
# Urlaub      ... 6
# Pflegeurlaub ...7

SET @StdDate=DATE('1900-01-01');

#Options
SET @AbsenceHasLZ=0;
SELECT value INTO @AbsenceHasLZ
FROM firma_settings f
WHERE f.firmaid=@FirmaID AND f.`Key` LIKE 'Absence_AbsenceHasLZ'; 

SELECT
	m.ID,
	m.Nachname,
	m.Vorname,
	m.Eintrittsdatum,
	IF(Austrittsdatum=@StdDate,NULL,m.AustrittsDatum) Austrittsdatum,
	ig.ID GrundID,
	ig.Zeichen Grund,
	abw.Wert KontenSum,
	iz.Wert IzSum
FROM mitarbeiter m
JOIN istgrund ig ON ig.ID NOT IN(0,1,3,6) AND ig.visible = 1
LEFT JOIN (
	SELECT 
		a.MitarbeiterID,
		GrundID,
		SUM(Wert) Wert
	FROM abwkonten a
	JOIN mitarbeiter m1 ON a.mitarbeiterID=m1.id AND m1.firmaid=@FirmaID
	WHERE m1.Geloschen=0
	  AND a.Geloschen=0
	  AND a.GrundID NOT IN(0,1,3,6)
	  AND a.Tagesdatum BETWEEN @Beginn AND @Ende
	GROUP BY a.GrundID,m1.id

) abw ON m.id=abw.MitarbeiterID AND ig.Id=abw.GrundID
LEFT JOIN (
	SELECT
		i.MitarbeiterID,
		i.GrundID,
		IF(@AbsenceHasLZ=1,
			SUM(ISTZeit + LZ50 + LZ75 + LZ100),
			SUM(ISTZeit)
		) as Wert
	FROM mitarbeiter m1 
	join istzeiten AS i ON i.mitarbeiterID=m1.id AND m1.firmaid=@FirmaID
	WHERE m1.geloschen=0
	  AND i.GrundID NOT IN(0,1,3,6)
	  AND Beginn BETWEEN @Beginn AND @Ende
	GROUP BY i.GrundID,m1.id
) iz ON m.id=iz.MitarbeiterID AND ig.Id=iz.GrundID
WHERE m.FirmaID=@FirmaID 
  AND m.geloschen=0
  AND m.Eintrittsdatum<=@Ende 
  AND (m.Austrittsdatum=@StdDate OR m.Austrittsdatum>=@Beginn)
	



        ";

        public static readonly string GetWeeklyHoursOverview = @"


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @StdDate=DATE('1900-01-01');

SELECT
	m.ID,
	m.Nachname,
	m.Vorname,
	m.Eintrittsdatum,
	IF(Austrittsdatum=@StdDate,NULL,m.AustrittsDatum) Austrittsdatum,
	DATE(IF(@Beginn>t.Beginn,@Beginn,t.Beginn)) Beginn,
	DATE(IF(@Ende<t.Ende OR t.Ende IS NULL,@Ende,t.Ende)) Ende,
	t.Wochenstunden 

FROM mitarbeiter m
JOIN turnus t ON t.MitarbeiterID=m.id AND t.Beginn<=@Ende AND (t.Ende>=@Beginn OR t.Ende IS NULL)
WHERE m.FirmaID=@FirmaID 
  AND m.geloschen=0
  AND m.Eintrittsdatum<=@Ende
  AND (m.Austrittsdatum=@StdDate OR m.Austrittsdatum>=@Beginn)
ORDER BY m.Nachname,t.Beginn
	




        ";

        /// <summary>
        /// Totals IstZeit plus surcharges for GrundID 1 entries in the range. The taetigkeit join
        /// matches only activities with AllIn set. A NULL t.id therefore keeps entries that have no
        /// activity or a non-AllIn activity, and AllIn entries add 0. Employees with no entries get
        /// 0.
        /// </summary>
        public static readonly string GetEffektiveAnwesenheit = @"

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    m.id as mID,
    m.Nachname,
    m.Vorname,
    IFNULL(f.Name,'') as Funktion,
    IFNULL(SUM(IF(t.id IS NULL, IstZeit + LZ50 + LZ75 + LZ100, 0)),0) EffAnw

FROM mitarbeiter m
LEFT JOIN funktion f ON m.funktionid=f.id
LEFT JOIN istzeiten iz ON iz.mitarbeiterID=m.id AND iz.beginn BETWEEN @Beginn AND @Ende AND iz.GrundID=1
LEFT JOIN taetigkeit t ON iz.TaetigkeitID=t.id   AND t.AllIn<>0
WHERE m.firmaid=@FIrmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Ende
GROUP BY m.ID
ORDER BY m.Nachname;


        ";

        /// <summary>
        /// The target time column has no alias, so readers must take it by position as the fifth
        /// column.
        /// </summary>
        public static readonly string GetSollBetweenDates = @"

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	m.id as mID,
	m.Nachname,
	m.Vorname,
	IFNULL(f.Name,'') as Funktion,
	sf_GetSoll_BetweenDatesV3(m.id,@Beginn,@Ende)
FROM mitarbeiter m
LEFT JOIN funktion f ON m.funktionid=f.id
WHERE m.firmaid=@FIrmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Ende;



        ";


        public static readonly string GetKontenlisteV2 = @"


SET @FirmaID=?;
SET @Stichtag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# Krank  ... 2
# ZA     ... 3
# Arzt   ... 4
# Urlaub ... 6

SELECT 
    m.id as mID,
    m.Nachname,
    m.Vorname,
    f.Name as Funktion,
    IF(m.URL_IsNeuerAnspruch=1,
        #Wenn Stichtag abweichung
        STR_TO_DATE(CONCAT_WS('-', YEAR(NOW()), MONTH(URL_NeuerAnspruch), DAY(URL_NeuerAnspruch)), '%Y-%c-%e')
        ,/*ELSE*/
        #Wenn Eintrittsdatum
        STR_TO_DATE(CONCAT_WS('-', YEAR(NOW()), MONTH(EintrittsDatum), DAY(EintrittsDatum)), '%Y-%c-%e')
    ) as NeuerUrlaub,
    t2.Wochenstunden WS

FROM mitarbeiter as m
JOIN funktion as f ON m.funktionid=f.id AND f.geloschen=0
JOIN (SELECT MitarbeiterID,MAX(Beginn) Beginn FROM turnus GROUP BY MitarbeiterID) t ON t.MitarbeiterID=m.ID
JOIN turnus t2 ON t2.MitarbeiterID=m.ID AND t.beginn=t2.beginn
WHERE m.FirmaID=@FirmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Stichtag;



        ";

        public static readonly string GetKontenlisteV2_Sums = @"

SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Konto_URL,
    IFNULL(
        (SELECT
            SUM(SumSoll)
         FROM sollzeiten_Abwesend
         WHERE MitarbeiterID=@MitarbeiterID
         AND Grundid=6 /*Urlaub*/ AND geloschen=0 AND (Status=2 OR Status=10) AND Beginn <= @CurrentDate)
    ,0) Konto_Url_Planned,
    0, #Konto_URL + sf_GetFutureVacationSaldo(@MitarbeiterID,@CurrentDate) Konto_Url_Aliq,
    Konto_ZA
FROM (
    SELECT 
        #URLAUB
        sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,6,'1900-01-01',@CurrentDate) AS Konto_URL,
        #Gleitzeit
        sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,3,'1900-01-01',@CurrentDate) AS Konto_ZA
    ) a
;
       

        ";


        /// <summary>
        /// Lists istzeiten rows created after their own start time, filtered by the creation time
        /// rather than by Beginn. The Diff column is creation time minus start time. Rows are
        /// sorted by surname, then newest day first, then start time within the day.
        /// </summary>
        public static readonly string GetDelayList = @"

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    m.Nachname,
    m.Vorname,
    DATE(iz.Beginn) AS Datum,
    TIME(iz.beginn) AS Beginn,
    iz.Datecreate AS 'Bestätigt um',
    TIMEDIFF(iz.datecreate,iz.beginn) AS 'Diff (hh:mm:ss)'
FROM istzeiten AS iz
JOIN mitarbeiter AS m ON iz.mitarbeiterid=m.id AND m.Geloschen=0
WHERE m.firmaid=@Firmaid
      AND iz.DateCreate BETWEEN @Beginn AND @Ende
      AND TIMEDIFF(iz.datecreate,iz.beginn)>0
      AND m.EintrittsDatum <= @Ende 
ORDER BY m.nachname,DATE(iz.beginn) DESC,iz.beginn;

        ";
    }

}
