' Holds the SQL for the program's evaluation reports as shared read-only strings, each a MySQL
' script over employee, time-entry and absence tables. Every script that takes input starts with
' SET statements that bind positional ? placeholders to session variables. A caller must therefore
' pass values in the order of those SET lines. The body below the marker line then reads the
' variables by name. Most scripts limit employees to one company, to non-deleted or
' archive-allowed rows, and to entry and exit dates, where an exit date of 1900-01-01 counts as no
' exit. The fields do not reference one another.
Namespace CSQLCmd
Friend Class Auswertungen
#Region "Sql"
    'Parameter: @FirmaID,@Beginn,@Ende
    Public Shared ReadOnly GetKrankliste As String = "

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
    SUM(krk.Wert) Krank,
    SUM(arz.Wert) Arzt,
    SUM(plf.Wert) Pfl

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


        "
    Public Shared ReadOnly GetKrankenstandsTage As String = "

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# Krank       ... 2
# Arzt        ... 4
# Pflegeurlaub ...7


SELECT 
	CONCAT(UCASE(m.Nachname),', ',m.Vorname) Name,
	IFNULL(f.Name,'') Funktion,
	IFNULL(a.Name,'') Abteilung,
	@Von:=DATE(IF(@Beginn>sz.Beginn,@Beginn,sz.Beginn)) Von,
	@Bis:=DATE(IF(@Ende<sz.Ende,@Ende,sz.Ende)) Bis,
	CASE sz.GrundID WHEN 2 THEN DATEDIFF(@Bis,@Von)+1 ELSE 0 END KRK,
	CASE sz.GrundID WHEN 4 THEN DATEDIFF(@Bis,@Von)+1 ELSE 0 END ARZ,
	CASE sz.GrundID WHEN 7 THEN DATEDIFF(@Bis,@Von)+1 ELSE 0 END PFL
FROM mitarbeiter m
LEFT JOIN sollzeiten_abwesend sz ON sz.MitarbeiterID =m.id
LEFT JOIN funktion f ON f.id = m.FunktionID
LEFT JOIN abteilung a ON a.Id = m.AbteilungID 
JOIN istgrund g ON g.Id =sz.GrundID 
WHERE m.FirmaID=@FirmaId AND m.Geloschen=0 AND sz.Geloschen=0
  AND sz.GrundID IN (2,4,7)
  AND sz.Ende>=@Beginn AND sz.Beginn<=@Ende
ORDER BY m.Nachname,m.Vorname,sz.Beginn;


        "

    Public Shared ReadOnly GetBezahltePausen As String = "

set @CompanyID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @DayBeginn=TIME(@Beginn);
SET @DayEnde=TIME(@Ende);

SELECT 
	m.id,
	m.Nachname,
	m.Vorname,
	m.FunktionID,
	f.Name FunktionName,
	iz.Beginn,
	iz.Ende,
	iz.TaetigkeitID,
	iz.GrundID
FROM mitarbeiter m 
JOIN istzeiten iz ON iz.MitarbeiterID = m.id 
						AND iz.Beginn <= @Ende AND iz.Ende >= @Beginn
						AND TIME(iz.Beginn) <= @DayEnde AND TIME(iz.Ende) >= @DayBeginn
JOIN funktion f ON m.FunktionID = f.id
JOIN taetigkeit t ON iz.taetigkeitid=t.id
WHERE m.FirmaID=@CompanyID AND m.Geloschen=0
  AND m.EintrittsDatum <= @Ende AND (m.AustrittsDatum>=@Beginn OR m.AustrittsDatum=DATE('1900-01-01'))
ORDER BY m.Nachname,m.Id,iz.beginn;


        "

    Public Shared ReadOnly GetAbwesenheitskontenliste As String = "


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;
SET @ShowArchive=?;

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
	CONCAT(m.Nachname,IF(m.Geloschen=0,'',' (archiviert)')) Nachname,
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
	WHERE m1.Geloschen<=@ShowArchive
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
	WHERE m1.geloschen<=@ShowArchive
	  AND i.GrundID NOT IN(0,1,3,6)
	  AND Beginn BETWEEN @Beginn AND @Ende
	GROUP BY i.GrundID,m1.id
) iz ON m.id=iz.MitarbeiterID AND ig.Id=iz.GrundID
WHERE m.FirmaID = @FirmaID 
  AND m.geloschen <= @ShowArchive
  AND m.Eintrittsdatum <= @Ende 
  AND (m.Austrittsdatum = @StdDate OR m.Austrittsdatum >= @Beginn)
	


        "
    'Parameter: @Firmaid,@Beginn,@ende,@ShowArchive
    Public Shared ReadOnly GetWeeklyHoursOverview As String = "


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;
SET @ShowArchive=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @StdDate=DATE('1900-01-01');

SELECT
	m.ID,
	CONCAT(m.Nachname,IF(m.Geloschen=0,'',' (archiviert)')) Nachname,
	m.Vorname,
	m.Eintrittsdatum,
	IF(Austrittsdatum=@StdDate,NULL,m.AustrittsDatum) Austrittsdatum,
	DATE(IF(@Beginn>t.Beginn,@Beginn,t.Beginn)) Beginn,
	DATE(IF(@Ende<t.Ende OR t.Ende IS NULL,@Ende,t.Ende)) Ende,
	t.Wochenstunden 

FROM mitarbeiter m
JOIN turnus t ON t.MitarbeiterID=m.id AND t.Beginn<=@Ende AND (t.Ende>=@Beginn OR t.Ende IS NULL)
WHERE m.FirmaID = @FirmaID 
  AND m.geloschen <= @ShowArchive
  AND m.Eintrittsdatum <= @Ende
  AND (m.Austrittsdatum = @StdDate OR m.Austrittsdatum >= @Beginn)
ORDER BY m.Nachname,t.Beginn
	



        "
    ''' <summary>
    ''' The derived table gives per employee a count of night-duty dates (ND). It also splits
    ''' istzeiten on Bereitschaft activities into BD (Allin 0) and BDbez (Allin 1). The outer joins
    ''' attach tax-group assignments in range and group by employee and group, so an employee
    ''' appears once per group. Without any group, the employee gets a single 'keine Gebühren' row
    ''' with Anzahl NULL. The WHERE clause drops employees with ND, BD and BDbez all 0 and no
    ''' assignment. For example, ND 2 with no group keeps one row, while all zeros with no group
    ''' drops out. The employee table is filtered only by company here.
    ''' </summary>
    Public Shared ReadOnly GetNachtdienstBetweenDates As String = "

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	temp.id UserID,
	temp.Nachname,
	temp.Vorname,
	temp.ND,
	temp.BD,
	temp.BDbez 'BD bezahlt',
	IFNULL(ndt.Name,'keine Gebühren') 'Gebührengruppe',
	IF(ISNULL(ndt.Name),
		NULL,
		IFNULL(SUM(ndg.Anzahl),0)
	) 'Anzahl'
FROM (
	
	SELECT
		m.id,
		m.Nachname,
		m.Vorname,
		COUNT(ndd.Datum) ND,
		IFNULL(bd.BD,0) BD,
		IFNULL(bd.BDallin,0) 'BDbez',
		'TODO' AS 'Gebühren'
	FROM mitarbeiter m
	LEFT JOIN (
		SELECT
			m.id,
			SUM(IF(t.Allin=0,iz.IstZeit ,0)) BD,
			SUM(IF(t.Allin=1,iz.IstZeit ,0)) BDallin
		FROM istzeiten iz
		JOIN mitarbeiter m ON iz.MitarbeiterID= m.Id AND m.FirmaID=@Firmaid AND iz.Beginn BETWEEN @Beginn AND @Ende
		JOIN taetigkeit t ON iz.TaetigkeitID=t.id AND t.Bereitschaft=1
		GROUP BY m.Id
	) bd ON bd.id=m.id
	LEFT JOIN nachtdienst_dienste ndd ON ndd.MitarbeiterID = m.id AND ndd.Datum BETWEEN @Beginn AND @Ende
	WHERE m.FirmaID = @FirmaID
	GROUP BY m.id
	
) temp
LEFT JOIN nachtdienst_taxgr_ma ndg ON temp.Id=ndg.MitarbeiterID AND ndg.Datum BETWEEN @Beginn AND @Ende AND ndg.geloschen = 0
LEFT JOIN nachtdienst_taxgruppen ndt ON ndg.TaxGrpID=ndt.ID
WHERE NOT (ND=0 AND BD=0 AND BDbez=0 AND ndg.ID IS NULL)
GROUP BY temp.id,ndt.ID
ORDER BY temp.Nachname,temp.id;

        "
    Public Shared ReadOnly GetEffektiveAnwesenheit As String = "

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


        "
    'Parameter: @FirmaID,@Beginn,@Ende
    Public Shared ReadOnly GetSollBetweenDates As String = "

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	m.id as mID,
	m.Nachname,
	m.Vorname,
	IFNULL(f.Name,'') as Funktion,
	sf_GetSoll_BetweenDatesV4(m.id,@Beginn,@Ende)
FROM mitarbeiter m
LEFT JOIN funktion f ON m.funktionid=f.id
WHERE m.firmaid=@FIrmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Ende;



        "
    'Parameter: @FirmaID,@Beginn,@Ende,@TaetigkeitId
    Public Shared ReadOnly GetReportJobSum As String = "

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;
SET @TaetigkeitId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    m.Id,
	m.Nachname,
	m.Vorname,
	IFNULL(f.Name,'') Funktion,
	i.Summe
FROM mitarbeiter m
LEFT JOIN funktion f ON m.FunktionID =f.id
LEFT JOIN (
	SELECT
		i.Mitarbeiterid,
		SUM(i.LZ50) + SUM(i.LZ75) + SUM(i.LZ100) + SUM(i.IstZeit) Summe
	FROM istzeiten i
	JOIN taetigkeit t ON i.taetigkeitid=t.id
	WHERE ((@TaetigkeitId>0 AND i.TaetigkeitID=@TaetigkeitId) OR (@TaetigkeitId=0 AND t.AllIn=1))
	  AND i.Beginn BETWEEN @Beginn AND @Ende
	  GROUP BY i.MitarbeiterID
) i ON m.Id = i.MitarbeiterId
WHERE m.FirmaID = @Firmaid AND m.Geloschen=0 
    AND (m.AustrittsDatum  = '1900-01-01' OR m.AustrittsDatum >= @Beginn) 
    AND m.EintrittsDatum  <= @Ende
;



        "
    'Parameter: @FirmaID,@Stichtag
    Public Shared ReadOnly GetUrlaubsliste As String = "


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
    IFNULL(f.Name,'') as Funktion,
    IF(m.URL_IsNeuerAnspruch=1,
        #Wenn Stichtag abweichung
        STR_TO_DATE(CONCAT_WS('-', YEAR(@Stichtag), MONTH(URL_NeuerAnspruch), DAY(URL_NeuerAnspruch)), '%Y-%c-%e')
        ,/*ELSE*/
        #Wenn Eintrittsdatum
        STR_TO_DATE(CONCAT_WS('-', YEAR(@Stichtag), MONTH(EintrittsDatum), DAY(EintrittsDatum)), '%Y-%c-%e')
    ) as NeuerUrlaub,
    t.Wochenstunden WS

FROM mitarbeiter as m
LEFT JOIN funktion as f ON m.funktionid=f.id AND f.geloschen=0
JOIN turnus t ON t.MitarbeiterID=m.ID 
 AND @Stichtag >= t.beginn AND (@Stichtag <= t.Ende OR t.Ende IS NULL)
WHERE m.FirmaID=@FirmaID AND m.geloschen=0 AND m.EintrittsDatum <= @Stichtag;



        "
    Public Shared ReadOnly GetKontenlisteV2 As String = "



SET @FirmaID=?;
SET @Stichtag=?;
SET @ShowArchive=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# Krank  ... 2
# ZA     ... 3
# Arzt   ... 4
# Urlaub ... 6

SELECT 
    m.id as mID,
    CONCAT(m.Nachname,IF(m.Geloschen=0,'',' (archiviert)')) Nachname,
	 m.Vorname,
    IFNULL(f.Name,'') as Funktion,
    IF(m.URL_IsNeuerAnspruch=1,
        #Wenn Stichtag abweichung
        STR_TO_DATE(CONCAT_WS('-', YEAR(@Stichtag), MONTH(URL_NeuerAnspruch), DAY(URL_NeuerAnspruch)), '%Y-%c-%e')
        ,/*ELSE*/
        #Wenn Eintrittsdatum
        STR_TO_DATE(CONCAT_WS('-', YEAR(@Stichtag), MONTH(EintrittsDatum), DAY(EintrittsDatum)), '%Y-%c-%e')
    ) as NeuerUrlaub,
    t.Wochenstunden WS

FROM mitarbeiter as m
LEFT JOIN funktion as f ON m.funktionid=f.id AND f.geloschen=0
JOIN turnus t ON t.MitarbeiterID=m.ID 
 AND @Stichtag >= t.beginn AND (@Stichtag <= t.Ende OR t.Ende IS NULL)
WHERE m.FirmaID=@FirmaID 
	AND m.geloschen<=@ShowArchive 
	AND m.EintrittsDatum <= @Stichtag
	AND (m.AustrittsDatum >= @Stichtag OR m.AustrittsDatum = '1900-01-01');




        "
    'Parameter: @MitarbeiterID,@CurrentDate
    Public Shared ReadOnly GetKontenlisteV2_Sums As String = "

SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Konto_URL,
    IFNULL(
        (SELECT
            SUM(SumSoll)
         FROM sollzeiten_abwesend
         WHERE MitarbeiterID=@MitarbeiterID
         AND Grundid=6 /*Urlaub*/ AND geloschen=0 AND (Status=2 OR Status=10)) #AND Beginn <= @CurrentDate
    ,0) Konto_Url_Planned,
    0, #Konto_URL + sf_GetFutureVacationSaldo(@MitarbeiterID,@CurrentDate) Konto_Url_Aliq,
    Konto_ZA
FROM (
    SELECT 
        #URLAUB
        sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,6,'1900-01-01',@CurrentDate) AS Konto_URL,
        #Gleitzeit
        sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,3,'1900-01-01',@CurrentDate) AS Konto_ZA
    ) a
;
       

        "
    'Parameters: @FirmaID,@Beginn,@Ende
    Public Shared ReadOnly GetDelayList As String = "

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

        "
    'Logins
    Public Shared ReadOnly GetLogins As String = "


###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
	Tagesdatum,
	Logins
FROM vw_login_statistik
#LIMIT 3650;

        "

    ''' <summary>
    ''' Takes only the company. It keeps employees active on the current server date and turns
    ''' 1900-01-01 dates and a PLZ of 0 into NULL. Jahre is the count of completed years since
    ''' entry: the year difference minus 1 while this year's month-day is still before the entry
    ''' month-day, since the boolean comparison yields 1 or 0. For example, entry on 0615 and today
    ''' 0310, five calendar years later, give 5 − 1 = 4. The two address lines are joined with a
    ''' newline only when both are non-empty.
    ''' </summary>
    Public Shared ReadOnly GetBirthdays As String = "


SET @CompanyID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT 
    m.Nachname,
    m.Vorname,
    IF(m.Geburtsdatum='1900-01-01',NULL,m.Geburtsdatum) Geburtsdatum,
    IF(m.Eintrittsdatum='1900-01-01',NULL,m.Eintrittsdatum) Eintrittsdatum,
    IF(m.Austrittsdatum='1900-01-01',NULL,m.Austrittsdatum) Austrittsdatum,
    IF(m.Eintrittsdatum='1900-01-01',NULL,YEAR(CURDATE()) - YEAR(m.EintrittsDatum) - (DATE_FORMAT(CURDATE(), '%m%d') < DATE_FORMAT(m.EintrittsDatum, '%m%d'))) 'Jahre',
    IF(LENGTH(m.Adresse1)>0 AND LENGTH(m.Adresse2)>0,
    	CONCAT(m.Adresse1,'\n',m.Adresse2),
		CONCAT(m.Adresse1,m.Adresse2)
	) Adresse,
    IF(m.PLZ=0,NULL,m.PLZ) PLZ,
    m.Ort,
	m.Mobil

FROM mitarbeiter as m
WHERE m.FirmaID=@CompanyID AND m.geloschen=0
  AND m.EintrittsDatum <= CURDATE()
  AND (m.AustrittsDatum = '1900-01-01' OR m.AustrittsDatum >= CURDATE());

        "

    ''' <summary>
    ''' Groups by employee and joins that employee's responsibility names with newlines. IFNULL
    ''' turns an employee with no responsibilities into an empty string. Funktion has no IFNULL
    ''' here, so it is NULL for an employee without a funktion row.
    ''' </summary>
    Public Shared ReadOnly GetResponsibilityList As String = "


SET @CompanyID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	m.Nachname,
	m.Vorname,
	f.Name Funktion,
	IFNULL(GROUP_CONCAT(r.Name SEPARATOR '\n'),'') Zuständigkeiten 	

FROM mitarbeiter m
LEFT JOIN responsibility_ma rm ON rm.MitarbeiterID=m.ID
LEFT JOIN  responsibility r ON r.Id = rm.ResponsibilityID
LEFT JOIN funktion f ON f.Id=m.FunktionID
WHERE m.FirmaID=@CompanyID AND m.geloschen=0
  AND m.EintrittsDatum <= CURDATE()
  AND (m.AustrittsDatum = '1900-01-01' OR m.AustrittsDatum >= CURDATE())
GROUP BY m.ID
ORDER BY m.Nachname;

        "
#End Region
End Class
End Namespace
