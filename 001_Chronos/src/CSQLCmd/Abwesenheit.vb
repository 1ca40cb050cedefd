Namespace CSQLCmd
''' <summary>
''' Holds shared read-only SQL batches for absence periods (sollzeiten_abwesend) and absence account
''' lines (abwkonten). Each batch first copies its ? placeholders into session variables above the
''' header marker, so callers must supply parameters in the order of those SET lines. Across the
''' batches, Geloschen=0 marks an active row, 2 a soft-deleted one, and 3 an account line parked
''' during vacation editing. The 1900-01-01 date works as a "not set" value and as the open start
''' for the saldo functions.
''' </summary>
Friend Class Abwesenheit

#Region "Class Abwesenheit"

    ''' <summary>
    ''' The 1900-01-01 date marks an unset confirmation and is returned as NULL. Newest periods come
    ''' first.
    ''' </summary>
    Public Shared ReadOnly GetAbwesenheitenListByMA As String = "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       s.ID, 
       s.Beginn, 
       s.Ende, 
       s.Kommentar,
       s.SumSoll,
       IF(DATE(s.MABestaetigt)='1900-01-01',NULL,s.MABestaetigt) AS MABestaetigt,
       IF(DATE(s.ChefBestaetigt)='1900-01-01',NULL,s.ChefBestaetigt) AS ChefBestaetigt, 
       s.GrundID, 
       i.Name as Grund,
       s.Status,
       '' as StatusFull
       
       FROM sollzeiten_abwesend as s
       JOIN istgrund as i ON s.grundid=i.id
       WHERE s.mitarbeiterid=@MitarbeiterID
            AND s.geloschen=0
       ORDER BY s.Beginn DESC;

        "

    ''' <summary>
    ''' A period matches when its begin or end falls inside the inclusive range, or when it
    ''' encloses the range.
    ''' </summary>
    Public Shared ReadOnly GetAbwesenheitenListByMA_BetweenDates As String = "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       s.ID, 
       s.Beginn, 
       s.Ende, 
       s.Kommentar,
       s.SumSoll,
       IF(DATE(s.MABestaetigt)='1900-01-01',NULL,s.MABestaetigt) AS MABestaetigt,
       IF(DATE(s.ChefBestaetigt)='1900-01-01',NULL,s.ChefBestaetigt) AS ChefBestaetigt, 
       s.GrundID, 
       i.Name as Grund,
       s.Status,
       '' as StatusFull
       
       FROM sollzeiten_abwesend as s
       JOIN istgrund as i ON s.grundid=i.id
       WHERE s.mitarbeiterid=@MitarbeiterID
            AND s.geloschen=0
            AND (s.Beginn BETWEEN @Beginn AND @Ende
                 OR
                 s.Ende BETWEEN @Beginn AND @Ende
                 OR
                 (s.Beginn<@Beginn AND s.Ende>@Ende)
            )
       ORDER BY s.Beginn DESC;

        "
    Public Shared ReadOnly GetAbwesenheitExists_BetweenDates As String = "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;
SET @ExcludeAbwID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @Return=0;

SELECT 
    COUNT(s.ID) INTO @Return
FROM sollzeiten_abwesend as s
WHERE s.mitarbeiterid=@MitarbeiterID
    AND s.geloschen=0 AND status<>3
    AND s.id<>@ExcludeAbwID
    AND (
            s.Beginn BETWEEN @Beginn AND @Ende
            OR
            s.Ende BETWEEN @Beginn AND @Ende
            OR
            (s.Beginn<@Beginn AND s.Ende>@Ende)
        );

SELECT @Return>0;

        "

    Public Shared ReadOnly GetAbwesenheitenList As String = "

set @FirmaID=?;
set @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       fg.id as fg_ID,
       fg.name as fg_Name,
       
       f.id as f_ID,
       f.name as f_Name,
       
       m.id as m_ID,
       
       CONCAT(m.nachname,' ',m.vorname) as m_Name,
       IFNULL(fn.Name,'') Funktion,       

       sz.id as sz_ID,
       sz.beginn as sz_Beginn,
       sz.ende as sz_Ende,
       sz.mabestaetigt as sz_MABestaetigt,
       sz.chefbestaetigt as sz_ChefBestaetigt,
       sz.grundid as sz_GrundID,
       ig.name as Grund,
       sz.Kommentar,
       sz.status as sz_Status,
       '' as StatusFull,
       ig.zeichen as ig_Zeichen
       
       
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid 
LEFT JOIN funktion fn ON fn.id=m.FunktionID
JOIN sollzeiten_abwesend as sz ON sz.mitarbeiterid= m.id
JOIN istgrund as ig ON ig.id= sz.grundid

WHERE f.id=@FirmaID 
      AND m.geloschen=0
      AND (sz.status=@Status OR sz.Status=10)
      AND sz.geloschen=0
             
ORDER BY fg.id,f.name,m.nachname,m.vorname,sz.beginn;

        "

    ''' <summary>
    ''' Strict &lt; against today 23:59:59 leaves out periods ending later, including one ending at
    ''' exactly that second.
    ''' </summary>
    Public Shared ReadOnly GetAbwesenheitenList_ChefBuchen As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       fg.id as fg_ID,
       fg.name as fg_Name,
       
       f.id as f_ID,
       f.name as f_Name,
       
       m.id as m_ID,
       
       CONCAT(m.nachname,' ',m.vorname) as m_Name,
       
       sz.id as sz_ID,
       sz.beginn as sz_Beginn,
       sz.ende as sz_Ende,
       sz.mabestaetigt as sz_MABestaetigt,
       sz.chefbestaetigt as sz_ChefBestaetigt,
       sz.grundid as sz_GrundID,
       ig.name as Grund,
       sz.Kommentar,
       sz.status as sz_Status,
       '' as StatusFull,
       ig.zeichen as ig_Zeichen
       
       
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid 
JOIN sollzeiten_abwesend as sz ON sz.mitarbeiterid= m.id
JOIN istgrund as ig ON ig.id= sz.grundid

WHERE f.id=@FirmaID 
      AND m.geloschen=0
      AND (sz.status=2 OR sz.Status=10)
      AND sz.geloschen=0
      AND sz.ende < CONCAT(CURDATE(),' 23:59:59')
             
ORDER BY fg.id,f.name,m.nachname,m.vorname,sz.beginn;

        "

    ''' <summary>
    ''' Soft delete: Geloschen=2 hides the row from the list queries, which filter on 0.
    ''' </summary>
    Public Shared ReadOnly DelAbwesenheit As String = "

set @ID=?;
set @Aktion_log=?;
set @logUserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_abwesend
SET
    geloschen=2,
    LetzteAktion=@Aktion_log,
    loguser_Updater=@LogUserId,
    dateupdate=NOW()
WHERE ID=@ID;

        "
    ''' <summary>
    ''' MAX(CASE) turns the two grouped rows into columns, and IFNULL gives 0 when a GrundID has no
    ''' open periods. The planned sums cover statuses 1, 2 and 10 across all dates.
    ''' </summary>
    Public Shared ReadOnly GetAbwesenheitsblockByMA As String = "

# ACHTUNG, WIRD AUCH IM GT7_TaA_WebService verwendet!

SET @MitarbeiterID=?;
SET @Stichtag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       #URLAUB
       sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,6,'1900-01-01',@Stichtag) AS Konto_URL,
       #Gleitzeit
       sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,3,'1900-01-01',@Stichtag) AS Konto_ZA,
       IFNULL(MAX(CASE WHEN temp.GrundID = 6 THEN temp.Sum END),0) AS Planned_URL,
       IFNULL(MAX(CASE WHEN temp.GrundID = 3 THEN temp.Sum END),0) AS Planned_ZA
FROM(SELECT
         GrundID,
         SUM(SumSoll) AS Sum
     FROM sollzeiten_abwesend
     WHERE MitarbeiterID=@MitarbeiterID
       AND (GrundID=3 OR GrundID=6)
       AND (Status=1/*Erstellt*/ OR Status=2/*Chef bestätigt*/ OR Status=10)
       AND Geloschen=0
     GROUP BY GrundID
    ) AS temp;
    


        "
    Public Shared ReadOnly SetAbwesenheitStatus As String = "

set @AbwID=?;
set @Status=?;
set @ChefBestaetigtUserId=?;
set @Aktion_log=?;
set @LogUserid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

/*Update Status von Abwesenheitszeitraum*/
UPDATE sollzeiten_abwesend 
SET
    Status=@Status,
    /*Wenn Status ChefAbgelehnt*/
    ChefBestaetigt=
        IF(@Status<2 OR @Status=3,
            DATE('1900-01-01'),
            IF(@Status=2 AND ChefBestaetigt=DATE('1900-01-01'),Now(),ChefBestaetigt)    
        ),
    ChefBestaetigtUserId=IF(@Status=2,@ChefBestaetigtUserId,ChefBestaetigtUserId),
    LetzteAktion=@Aktion_log,
    # Wenn LogUserid = -1 dann Daten nicht aktualisieren..
    loguser_Updater=IF(@LogUserid=-1,loguser_Updater,@LogUserid),
    DateUpdate=IF(@LogUserid=-1,DateUpdate,Now()) 
WHERE id=@AbwID;

        "

    ''' <summary>
    ''' Same status logic as SetAbwesenheitStatus but also overwrites Kommentar. Updater and
    ''' DateUpdate are always written; -1 has no special meaning here.
    ''' </summary>
    Public Shared ReadOnly SetAbwesenheitStatusMitKommentar As String = "

set @AbwID=?;
set @Status=?;
set @Kommentar=?;
set @ChefBestaetigtUserId=?;
set @Aktion_log=?;
set @LogUserid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

/*Update Status von Abwesenheitszeitraum*/
UPDATE sollzeiten_abwesend 
SET
    Status=@Status,
    /*Wenn Status ChefAbgelehnt*/
    ChefBestaetigt=
        IF(@Status<2 OR @Status=3,
            DATE('1900-01-01'),
            IF(@Status=2 AND ChefBestaetigt=DATE('1900-01-01'),Now(),ChefBestaetigt)    
        ),
    Kommentar=@Kommentar,
    ChefBestaetigtUserId=IF(@Status=2,@ChefBestaetigtUserId,ChefBestaetigtUserId),
    LetzteAktion=@Aktion_log,
    loguser_Updater=@LogUserId,
    DateUpdate=Now() 
WHERE id=@AbwID;

        "
    Public Shared ReadOnly GetVacationBetweenDatesCompanyGroup As String = "

SET @f_ID=?;
SET @Beginn=?;
SET @Ende=?;


###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @fgID=IFNULL((SELECT FirmengruppeID FROM firma WHERE id=@f_ID),0);

SELECT 
       fg.id as fg_ID,
       fg.name as fg_Name,
       
       f.id as f_ID,
       f.name as f_Name,
       
       m.id as m_ID,
       m.nachname as m_Nachname,
       m.vorname as m_Vorname,
       m.farbe as m_Farbe,
       
       sz.beginn as sz_Beginn,
       sz.ende as sz_Ende,
       sz.grundid as sz_GrundID,
       sz.status as sz_Status,
       ig.Name as ig_Name,
       ig.zeichen as ig_Zeichen,
       sz.MABestaetigt as sz_MEBestaetigt
       
       
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid 
JOIN sollzeiten_abwesend as sz ON sz.mitarbeiterid= m.id
JOIN istgrund as ig ON ig.id= sz.grundid

WHERE fg.id=@fgID 
      AND sz.Status <> 3 #3=Abegelehnt
      AND  (
          sz.Beginn BETWEEN @Beginn AND @Ende 
          OR sz.Ende BETWEEN @Beginn AND @Ende
          OR (sz.Beginn < @Beginn AND sz.Ende > @Ende)
          )
       #AND ig.zeichen='URL'  
       AND m.geloschen=0 
       AND sz.geloschen=0  
             
ORDER BY fg.id,f.name,m.nachname,m.vorname,sz.beginn;




        "

    Public Shared ReadOnly GetVacSaldoUntilDay As String = "

SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Urlaubssaldo aliquot ausrechnen
SELECT 
       # Gesamturlaubssaldo
       sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,6,'1900-01-01',@CurrentDate)
       # Each year in the future
       + sf_GetFutureVacationSaldo(@MitarbeiterID,@CurrentDate)
       ;



        "

    Public Shared ReadOnly GetAbwKonto As String = "

SET @MitarbeiterID=?;
SET @GrundID=?;
SET @Stichtag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Settings
SET @AbsenceHasLZ=0;
SELECT value INTO @AbsenceHasLZ
FROM firma_settings f
JOIN mitarbeiter m ON m.FirmaID=f.FirmaID
WHERE m.id=@MitarbeiterID AND f.`Key` LIKE 'Absence_AbsenceHasLZ';

(SELECT 
    a.ID,
    IF(a.AbwKommentarID=1 OR a.AbwKommentarID=101,NULL,Tagesdatum) AS Tagesdatum,
    ak.id AS KommentarID, 
    ak.Name AS Kommentar,
    ManKommentar,
    Wert
FROM abwkonten AS a
JOIN abwkommentar AS ak ON a.AbwKommentarID=ak.id 
WHERE a.MitarbeiterID=@MitarbeiterID 
    AND a.GrundID=@GrundID
    AND (@Stichtag IS NULL OR a.Tagesdatum<=@Stichtag)
    AND a.Geloschen=0)
    
UNION ALL

(SELECT 
    0 as ID,
    DATE(Beginn) AS Tagesdatum,
    0 as KommentarID, 
    'MA Buchung' AS Kommentar,
    '' as ManKommentar,
    IF(@AbsenceHasLZ=0,
        SUM(ISTZeit),
        SUM(ISTZeit + LZ50 + LZ75 + LZ100)
    )* -1 as Wert
FROM istzeiten AS i
WHERE i.MitarbeiterID=@MitarbeiterID 
    AND i.GrundID=@GrundID
    AND (@Stichtag IS NULL OR i.Beginn<=@Stichtag)
GROUP BY Tagesdatum)
ORDER BY Tagesdatum DESC,KommentarID DESC;


        "
    Public Shared ReadOnly GetAbwKontoSaldo As String = "

set @MitarbeiterID=?;
set @GrundID=?;
set @Stichtag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,@GrundID,'1900-01-01',@Stichtag);


        "
    ''' <summary>
    ''' With no rows in range, one row with NULL LastDate and Value is still returned.
    ''' </summary>
    Public Shared ReadOnly GetAbwKontoBetweenDates As String = "

SET @MitarbeiterID=?;
SET @GrundID=?;
SET @Start=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    MAX(Tagesdatum) LastDate, 
	SUM(Wert) Value 
FROM abwkonten
WHERE MitarbeiterID=@MitarbeiterID 
  AND GrundID=@GrundID 
  AND Geloschen=0
  AND Tagesdatum BETWEEN @Start AND @Ende
;

        "

    Public Shared ReadOnly SetKontoValue As String = "

set @ID=?;
set @Id_Head=?;
set @MitarbeiterID=?;
set @GrundID=?;
set @TagesDatum=?;
set @Wert=?;
set @AbwKommentarID=?;
set @ManKommentar=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#ID befüllen
SELECT IF(@AbwKommentarID=100 OR @AbwKommentarID=102, # Manuelle Korrektur oder Gruppenbuchung nicht UNIQUE
         @ID,
         (SELECT IFNULL(id,0) FROM abwkonten WHERE mitarbeiterid=@MitarbeiterID 
                                           AND Grundid=@GrundID 
                                           AND abwkommentarid=@AbwKommentarID
                                           AND Tagesdatum=@TagesDatum 
                                           AND (geloschen=0 OR geloschen=3) LIMIT 1)
       )
       INTO @NewID;


#UEBERTRAG EINGEBEN
INSERT INTO abwkonten ( 
       ID,
       Id_Head,
       MitarbeiterID,
       GrundID,
       Tagesdatum,
       Wert,
       AbwKommentarID,
       ManKommentar,
       Geloschen,
       DateUpdate,
       DateCreate
       )
VALUES
(
       @NewID,
       @Id_Head,
       @MitarbeiterID, 
       @GrundID,
       @Tagesdatum,
       @Wert,

       @AbwKommentarID,
       @ManKommentar,
       IF(Geloschen<>2,0,2),
       NOW(),
       NOW()
)    
ON DUPLICATE KEY UPDATE
   
   Id_Head=@Id_Head,
   MitarbeiterID=@MitarbeiterID,   
   GrundID=@GrundID,
   TagesDatum=@Tagesdatum,
   Wert=@Wert,
   AbwKommentarID=@AbwKommentarID,
   ManKommentar=@ManKommentar,
   Geloschen=IF(Geloschen<>2,0,2),
   Dateupdate=NOW();

        "
    ''' <summary>
    ''' Passes company, employee and date, in that order, to sp_UpdateNightshiftPauseOnDate. The
    ''' batch returns nothing of its own.
    ''' </summary>
    Public Shared ReadOnly RefreshNdBreakOnDate As String = "

SET @CompanyId=?;
SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_UpdateNightshiftPauseOnDate(@CompanyId, @MitarbeiterID, @CurrentDate) ;


        "
    ''' <summary>
    ''' Parks active vacation rows (GrundID 6) with these comment IDs in the range by setting
    ''' Geloschen=3. SetKontoValue can reuse and revive them; DelVacLinesInEditmode removes whatever
    ''' is still at 3.
    ''' </summary>
    Public Shared ReadOnly SetVacLinesInEditmode As String = "

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abwkonten SET
    Geloschen=3 
WHERE GrundID=6 AND Geloschen=0 AND MitarbeiterID=@MitarbeiterID 
  AND Tagesdatum BETWEEN @Beginn AND @Ende
  AND AbwKommentarID IN (2,3,101,200,210,300,310);


        "
    ''' <summary>
    ''' Hard delete of every GrundID 6 row at Geloschen=3 in the range, whatever its comment ID.
    ''' Rows revived by SetKontoValue since SetVacLinesInEditmode are at 0 and survive.
    ''' </summary>
    Public Shared ReadOnly DelVacLinesInEditmode As String = "

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM abwkonten 
WHERE GrundID=6 AND Geloschen=3 AND MitarbeiterID=@MitarbeiterID 
  AND Tagesdatum BETWEEN @Beginn AND @Ende
  #AND AbwKommentarID IN (2,3,101,200,210,300,310);


        "
    ''' <summary>
    ''' Returns future-dated active rows with comment 310 only, so it can return zero or several
    ''' rows.
    ''' </summary>
    Public Shared ReadOnly GetAbschlussAustritt As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    a.Wert   
FROM abwkonten a
WHERE a.GrundID=6 
  AND a.Geloschen=0 
  AND MitarbeiterID=@MitarbeiterID 
  AND a.Tagesdatum>NOW() 
  AND AbwKommentarID =310;


        "
    ''' <summary>
    ''' Geloschen=2 also survives later SetKontoValue calls.
    ''' </summary>
    Public Shared ReadOnly DelKontoValue As String = "

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abwkonten SET geloschen=2,DateUpdate=now() WHERE ID=@ID;
#DELETE FROM abwkonten WHERE ID=@ID;

        "
    Public Shared ReadOnly sp_SetAnnualVacation_V3 As String = "

set @MitarbeiterID=?;
set @CurrentDate=?;
set @ForceUpdate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetAnnualVacation_V3(@MitarbeiterID,@CurrentDate,@ForceUpdate);

        "
    ''' <summary>
    ''' Same call as sp_SetAnnualVacation_V3, but it takes a company ID and goes to the ByCompany
    ''' procedure.
    ''' </summary>
    Public Shared ReadOnly sp_SetAnnualVacation_ByCompany_V3 As String = "

set @FirmaID=?;
set @CurrentDate=?;
set @ForceUpdate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetAnnualVacation_ByCompany_V3(@FirmaID,@CurrentDate,@ForceUpdate);

        "
#End Region
End Class
End Namespace
