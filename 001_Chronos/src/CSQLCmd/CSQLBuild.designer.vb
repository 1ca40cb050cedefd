Namespace CSQLCmd
Friend Class Updater
    Public Shared ReadOnly GetVersions As String =
"

SET @Releasetype=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    Major, 
    Minor,
    `Release`,
    Build,
    MinMajor,
    MinMinor,
    MinRelease,
    MinBuild,
    IFNULL(Changelog,'Keine Details vorhanden.'),
    DateUpdate
FROM version WHERE program='ApoTimer' AND ReleaseType=@ReleaseType; 

        "
End Class

Friend Class Vacation
    Public Shared ReadOnly GetVacUserInfo As String =
"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    m.id,
    Nachname,
    Vorname,
    FirmaID,
    EintrittsDatum,
    AustrittsDatum,

    #Urlaub-NEU
    URL_IsAUtoCalc,
    URL_IsSechsteWoche,
    URL_SechsteWoche,
    URL_IsSiebteWoche,
    URL_SiebteWoche,
    URL_SiebteWocheEnde,
    URL_IsNeuerAnspruch,
    URL_NeuerAnspruch,
    URL_MonateAliquot,
    
    t.Beginn FirstT_Beginn,
    t.Wochenstunden FirstT_WS

FROM mitarbeiter m
JOIN turnus t ON m.Id = t.MitarbeiterID 
WHERE m.ID=@MitarbeiterID
ORDER BY t.beginn LIMIT 1;

        "

    Public Shared ReadOnly GetVacTurnusList As String =
"

SET @MitarbeiterID=?;
SET @StartDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#GET TURNUS WITH ENDS
SELECT
    t.Beginn,
    DATE(IFNULL(t.ende,
		DATE_ADD(t.Beginn,INTERVAL 50 YEAR)
	)) Ende,
	t.Wochenstunden
FROM turnus t
WHERE t.MitarbeiterID=@MitarbeiterID
ORDER BY t.Beginn;


#No Subquery anymore: Twice as fast. InYaFace!
/*SELECT
    t.Beginn,
	DATE(
	    DATE_ADD(
            IFNULL(
	            MIN(t2.Beginn),
	    	    DATE_ADD(t.Beginn,INTERVAL 50 YEAR)
		    )
        ,INTERVAL -1 DAY)
	) Ende,
    t.Wochenstunden
FROM turnus t
LEFT JOIN turnus t2 ON t.MitarbeiterID=t2.MitarbeiterID AND t.Beginn<t2.Beginn
WHERE t.MitarbeiterID=@MitarbeiterID AND (t2.Beginn>=@StartDate OR t2.Beginn IS NULL) 
GROUP BY t.ID
ORDER BY t.Beginn;*/

        "

    Public Shared ReadOnly GetVacMaternityLeaveList As String =
"

SET @MitarbeiterID=?;
SET @StartDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Beginn,
    Ende
FROM sollzeiten_abwesend as sz 
WHERE sz.MitarbeiterID=@MitarbeiterID AND GrundID=12 AND Geloschen=0 AND (Status=2 OR Status=10 OR Status=99) AND Ende>=@StartDate
ORDER BY sz.Beginn;

        "

    Public Shared ReadOnly GetVacFutureConsumption As String =
"


SET @UID=?;
SET @BeginnC=?;
SET @EndeC=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#OPTIONEN
SET @AbsenceHasLZ=0;
SELECT value INTO @AbsenceHasLZ
FROM firma_settings f
JOIN mitarbeiter m ON m.FirmaID=f.FirmaID
WHERE m.id=@UID AND f.`Key` LIKE 'Absence_AbsenceHasLZ'; 

SELECT 
	SUM(sz)
FROM (
	SELECT 
		-SUM(
		sf_GetSoll_BetweenDatesV4(
			@UID,
			DATE(IF(
				Beginn<=NOW(),
				DATE_ADD(NOW(),INTERVAL 1 DAY),
				Beginn)
				),
			Ende)
		) SZ
	FROM (
		SELECT	
			ID,
			MitarbeiterID,
			DATE(IF(Beginn<@BeginnC,@BeginnC,Beginn)) Beginn,
			DATE(IF(Ende>@EndeC,@EndeC,Ende)) Ende
		FROM sollzeiten_abwesend
		WHERE MitarbeiterID=@UID
			AND Beginn <= @EndeC AND Ende >= @BeginnC
			AND geloschen=0 
			AND GrundID=6 
			AND (Status=2 OR Status=10)
	) temp
	UNION ALL
	SELECT 
		-IF(@AbsenceHasLZ=1,
			SUM(sz.Sollarbeitszeit + sz.lz50 + sz.lz75 + sz.lz100),
			SUM(sz.Sollarbeitszeit)
		) AS VacPerDay
	FROM sollzeiten_ohneturnus sz
	WHERE sz.MitarbeiterID=@UID 
	  AND DATE(Beginn) BETWEEN @BeginnC AND @EndeC
	  AND sz.Geloschen=0 
	  AND sz.GrundID=6
	  AND (sz.`Status`=3 OR Status=10)
) temp2;


        "

    Public Shared ReadOnly GetIsVacAutoCalc As String =
"


SET @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
URL_IsAutoCalc
FROM mitarbeiter
WHERE ID=@UID;

        "

    Public Shared ReadOnly GetVacAccountRows As String =
"

SET @MitarbeiterID=?;
SET @EndDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Settings
SET @AbsenceHasLZ=0;
SELECT value INTO @AbsenceHasLZ
FROM firma_settings f
JOIN mitarbeiter m ON m.FirmaID=f.FirmaID
WHERE m.id=@MitarbeiterID AND f.`Key` LIKE 'Absence_AbsenceHasLZ'; 


SELECT
	1 AS RowType,
	Tagesdatum,
	Wert,
	AbwKommentarID,
	ManKommentar
FROM abwkonten ak
WHERE ak.MitarbeiterID = @MitarbeiterID AND ak.GrundID = 6 AND ak.Geloschen = 0 AND ak.Tagesdatum<=@EndDate
#ORDER BY ak.Tagesdatum

UNION ALL

SELECT
	2 AS RowType,
	DATE(iz.Beginn),
	IF(@AbsenceHasLZ=1,
		(iz.ISTZeit + iz.lz50 + iz.lz75 + iz.lz100),
		(iz.ISTZeit)
    )*-1 Wert,
	0,
	'Konsumation'
FROM istzeiten iz
WHERE iz.MitarbeiterID = @MitarbeiterID AND iz.GrundID = 6 AND iz.beginn<=@EndDate
ORDER BY Tagesdatum

;

        "

    Public Shared ReadOnly ResetRecalcDate As String =
"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE usr_flags_date
    SET value=DATE_ADD(CURDATE(), INTERVAL -1 DAY)
WHERE MitarbeiterID=@MitarbeiterID
  AND Flag='VacCalced'

;

        "

End Class

End Namespace
