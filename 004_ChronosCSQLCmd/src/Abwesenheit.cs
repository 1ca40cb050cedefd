/*
 * Holds the SQL batch texts for absence periods (sollzeiten_abwesend) and absence-account entries
 * (abwkonten) as static readonly strings. Each text starts with SET lines that copy positional "?"
 * parameters into session variables, then a marker line, then statements that use those variables,
 * so callers must bind values in the order of the SET lines. Absence rows are active at
 * geloschen=0 and soft-deleted at 2, and a confirmation date of '1900-01-01' means not confirmed.
 * Account rows also use geloschen=3 as a temporary mark, shared by the edit-mode statements and
 * SetKontoValue.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// The class has only immutable string fields. User variables set by one batch stay on the
    /// connection until overwritten.
    /// </summary>
    public static class Abwesenheit
    {

        #region "GetAbwesenheitenListByMA"
        /// <summary>
        /// Lists all active absences of one employee, newest first. The '1900-01-01' dates are
        /// returned as NULL so unconfirmed rows carry no date. StatusFull is always an empty string
        /// here.
        /// </summary>
        public static readonly string GetAbwesenheitenListByMA = @"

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

        ";
        #endregion

        #region "GetAbwesenheitenListByMA_BetweenDates"
        /// <summary>
        /// Same columns as GetAbwesenheitenListByMA, limited to absences that overlap the inclusive
        /// range. The three OR clauses catch a start inside the range, an end inside it, or a span
        /// over it. Example: with range 10–20 March, an absence from 5 to 25 March passes only
        /// through the third clause.
        /// </summary>
        public static readonly string GetAbwesenheitenListByMA_BetweenDates = @"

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
                 (s.Beginn<@Beginn AND s.Ende>@Ende))
       ORDER BY s.Beginn DESC;

        ";
        #endregion

        #region "GetAbwesenheitExists_BetweenDates"
        public static readonly string GetAbwesenheitExists_BetweenDates = @"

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

        ";
        #endregion



        #region "GetAbwesenheitenList"
        public static readonly string GetAbwesenheitenList = @"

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
      AND (sz.status=@Status OR sz.Status=10)
      AND sz.geloschen=0
             
ORDER BY fg.id,f.name,m.nachname,m.vorname,sz.beginn;

        ";
        #endregion

        #region "GetAbwesenheitenList_ChefBuchen"
        /// <summary>
        /// Like GetAbwesenheitenList, but the status is fixed to 2 or 10, and only absences ending
        /// before today's 23:59:59 are kept. The comparison is strict, so an absence ending exactly
        /// at 23:59:59 today is excluded.
        /// </summary>
        public static readonly string GetAbwesenheitenList_ChefBuchen = @"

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

        ";
        #endregion


        #region "GetAbwesenheit"
        /// <summary>
        /// Reads one absence by ID whatever its geloschen value. Sollzeit is computed by
        /// sf_GetSoll_BetweenDatesV3 over the absence's range rather than read from the stored
        /// SumSoll.
        /// </summary>
        public static readonly string GetAbwesenheit = @"

SET @AbwID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       s.ID,
       s.MitarbeiterID, 
       s.Beginn, 
       s.Ende, 
       sf_GetSoll_BetweenDatesV3(s.MitarbeiterID,s.Beginn,s.Ende) as Sollzeit,
       s.MABestaetigt, 
       s.ChefBestaetigt,
       s.GrundID, 
       s.Kommentar,
       s.Status
       
       FROM sollzeiten_abwesend as s
       WHERE s.id=@AbwID;

        ";
        #endregion

        #region "SetAbwesenheit"
        public static readonly string SetAbwesenheit = @"

set @ID=?;
set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;
set @MABestaetigt=?;
set @ChefBestaetigt=?;
set @SumSoll=?;

set @GrundID=?;
set @Kommentar=?;
set @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO sollzeiten_abwesend (

        ID,
        mitarbeiterid,
        beginn,
        ende,
        mabestaetigt,
        ChefBestaetigt,
        SumSoll,

        grundid,
        Kommentar,
        status,
        dateupdate,
        datecreate

    ) 
    VALUES (
        @ID,
        @MitarbeiterID,
        @Beginn,
        @Ende,
        @MABestaetigt,
        @ChefBestaetigt,
        @SumSoll,

        @GrundID,
        @Kommentar,
        @Status,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        ID=@ID,
        mitarbeiterid=@MitarbeiterID,
        beginn=@Beginn,
        ende=@Ende,
        mabestaetigt=@MABestaetigt,
        ChefBestaetigt=@ChefBestaetigt, 
        SumSoll=@SumSoll,

        grundid=@GrundID,
        Kommentar=@Kommentar,
        status=@Status,
        dateupdate=NOW();

SELECT IF(@ID=0,LAST_INSERT_ID(),@ID) AS AbwID;

        ";
        #endregion

        #region "DelAbwesenheit"
        /// <summary>
        /// Soft delete: sets geloschen to 2, which hides the row from every query here that filters
        /// on geloschen=0. It also records who made the change and what the action was.
        /// </summary>
        public static readonly string DelAbwesenheit = @"

set @ID=?;
set @Bearbeiter_log=?;
set @Aktion_log=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sollzeiten_abwesend 
SET
   geloschen=2,
   LetzterBearbeiter=@Bearbeiter_log,
   LetzteAktion=@Aktion_log
WHERE ID=@ID;

        ";
        #endregion

        #region "Abwesenheitsblock"
        /// <summary>
        /// Returns one row with the balances of grund 6 and grund 3 up to now, plus the planned
        /// SumSoll of active rows in status 1, 2 or 10. The inner query yields up to one row per
        /// grund. MAX(CASE ...) turns those rows into two columns, and IFNULL gives 0 when a grund
        /// has no rows. Even with no rows at all, the outer aggregate still returns one row.
        /// </summary>
        public static readonly string GetAbwesenheitsblockByMA = @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       #URLAUB
       sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,6,'1900-01-01',NOW()) AS Konto_URL,
       #Gleitzeit
       sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,3,'1900-01-01',NOW()) AS Konto_ZA,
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
    


        ";
        #endregion

        #region "SetAbwesenheitStatus"
        /// <summary>
        /// Rules for ChefBestaetigt: a status below 2, or status 3, resets it to '1900-01-01'.
        /// Status 2 stamps NOW() only if it still holds '1900-01-01', so repeated confirmations
        /// keep the first stamp. Any other status, such as 10, leaves it unchanged.
        /// </summary>
        public static readonly string SetAbwesenheitStatus = @"

set @AbwID=?;
set @Status=?;
set @Bearbeiter_log=?;
set @Aktion_log=?;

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
    LetzterBearbeiter=@Bearbeiter_log,
    LetzteAktion=@Aktion_log,
    DateUpdate=Now() 
WHERE id=@AbwID;

        ";
        #endregion

        #region "SetAbwesenheitStatusMitKommentar"
        public static readonly string SetAbwesenheitStatusMitKommentar = @"

set @AbwID=?;
set @Status=?;
set @Kommentar=?;
set @Bearbeiter_log=?;
set @Aktion_log=?;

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
    LetzterBearbeiter=@Bearbeiter_log,
    LetzteAktion=@Aktion_log,
    DateUpdate=Now() 
WHERE id=@AbwID;

        ";
        #endregion

        #region "GetVacationBetweenDates"
        public static readonly string GetVacationBetweenDates = @"

set @MitarbeiterID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    sa.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    MABestaetigt, 
    ChefBestaetigt, 
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit IsIstzeit,
    Kommentar,
    Status 

FROM sollzeiten_abwesend sa
JOIN istgrund ig ON ig.id=Grundid 
WHERE MitarbeiterID=@MitarbeiterID 
      AND (Status=@Status OR Status=IF(@Status=2,10,@Status)) 
      AND geloschen=0  
      AND (
          Beginn BETWEEN @Beginn_Start AND @Beginn_Ende 
          OR Ende BETWEEN @Beginn_Start AND @Beginn_Ende
          OR (Beginn < @Beginn_Start AND Ende > @Beginn_Ende)
          ) 
ORDER BY beginn ASC;


        ";
        #endregion

        #region "GetVacationBetweenDatesCompany"
        /// <summary>
        /// Company-wide version of GetVacationBetweenDates, with the same status rule and sorted by
        /// employee, then start. Its overlap test, Beginn &lt;= end and Ende &gt;= start, selects
        /// the same rows as the three-clause form.
        /// </summary>
        public static readonly string GetVacationBetweenDatesCompany = @"

set @CompanyID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    sz.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    MABestaetigt, 
    ChefBestaetigt, 
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit IsIstzeit,
    sz.Kommentar,
    Status 

FROM sollzeiten_abwesend sz
JOIN mitarbeiter m ON m.id=sz.mitarbeiterid
JOIN istgrund ig ON ig.id=Grundid 
WHERE m.FirmaID=@CompanyID 
      AND (Status=@Status OR Status=IF(@Status=2,10,@Status)) 
      AND sz.geloschen=0  
      AND Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start
ORDER BY mitarbeiterid,beginn ASC;


        ";
        #endregion

        #region "GetVacationBetweenDatesCompanyGroup"
        public static readonly string GetVacationBetweenDatesCompanyGroup = @"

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
      AND  (
          sz.Beginn BETWEEN @Beginn AND @Ende 
          OR sz.Ende BETWEEN @Beginn AND @Ende
          OR (sz.Beginn < @Beginn AND sz.Ende > @Ende)
          )
       #AND ig.zeichen='URL'  
       AND m.geloschen=0 
       AND sz.geloschen=0  
             
ORDER BY fg.id,f.name,m.nachname,m.vorname,sz.beginn;




        ";
        #endregion

        #region "GetVacSaldoUntilDay"
        public static readonly string GetVacSaldoUntilDay = @"

SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Urlaubssaldo aliquot ausrechnen
SELECT 
       # Gesamturlaubssaldo
       sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,6,'1900-01-01',@CurrentDate)
       # Each year in the future
       + sf_GetFutureVacationSaldo(@MitarbeiterID,@CurrentDate)
       ;



        ";
        #endregion

        #region "GetAbwKonto"
        /// <summary>
        /// Ledger for one employee and grund. Stored account entries are listed, with their date
        /// set to NULL for comment IDs 1 and 101. Daily booking totals from istzeiten are added as
        /// negative values. The SET before SELECT INTO is needed because a firm without the setting
        /// returns no row and would leave a previous value of the variable in place. Example: a day
        /// with ISTZeit 4 and LZ50 1 gives -4 when the setting is 0 and -5 otherwise.
        /// </summary>
        public static readonly string GetAbwKonto = @"

set @MitarbeiterID=?;
set @GrundID=?;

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
GROUP BY Tagesdatum)
ORDER BY Tagesdatum DESC,KommentarID DESC;


        ";
        #endregion

        #region "GetAbwKontoSaldo"
        public static readonly string GetAbwKontoSaldo = @"

set @MitarbeiterID=?;
set @GrundID=?;
set @Stichtag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,@GrundID,'1900-01-01',@Stichtag);


        ";
        #endregion



        #region "GetAbwKontoBetweenDates"
        /// <summary>
        /// Sums the active entries in the inclusive date range and returns the latest date among
        /// them. With no matching rows, it still returns one row, with both columns NULL.
        /// </summary>
        public static readonly string GetAbwKontoBetweenDates = @"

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

        ";
        #endregion

        #region "SetUebertragEintrag"
        public static readonly string SetKontoValue = @"

set @ID=?;
set @MitarbeiterID=?;
set @GrundID=?;
set @TagesDatum=?;
set @Wert=?;
set @AbwKommentarID=?;
set @ManKommentar=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#ID befüllen
SELECT IF(@AbwKommentarID<>100,
       (SELECT IFNULL(id,0) FROM abwkonten WHERE mitarbeiterid=@MitarbeiterID 
                                           AND Grundid=@GrundID 
                                           AND abwkommentarid=@AbwKommentarID
                                           AND Tagesdatum=@TagesDatum 
                                           AND (geloschen=0 OR geloschen=3) LIMIT 1),
       @ID)
       INTO @NewID;


#UEBERTRAG EINGEBEN
INSERT INTO abwkonten ( 
       ID,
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
   
   MitarbeiterID=@MitarbeiterID,   
   GrundID=@GrundID,
   TagesDatum=@Tagesdatum,
   Wert=@Wert,
   AbwKommentarID=@AbwKommentarID,
   ManKommentar=@ManKommentar,
   Geloschen=IF(Geloschen<>2,0,2),
   Dateupdate=NOW();

        ";
        #endregion


        #region "SetVacLinesInEditmode"
        /// <summary>
        /// Marks active grund 6 entries with the listed comment IDs in the range as geloschen=3.
        /// Entries rewritten afterwards through SetKontoValue go back to 0, and those still at 3
        /// can then be removed by DelVacLinesInEditmode.
        /// </summary>
        public static readonly string SetVacLinesInEditmode = @"

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abwkonten SET
    Geloschen=3 
WHERE GrundID=6 AND Geloschen=0 AND MitarbeiterID=@MitarbeiterID 
  AND Tagesdatum BETWEEN @Beginn AND @Ende
  AND AbwKommentarID IN (2,3,101,200,210,300,310);


        ";
        #endregion

        #region "DelVacLinesInEditmode"
        /// <summary>
        /// Permanently deletes grund 6 entries still marked 3 in the range, regardless of their
        /// comment ID.
        /// </summary>
        public static readonly string DelVacLinesInEditmode = @"

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM abwkonten 
WHERE GrundID=6 AND Geloschen=3 AND MitarbeiterID=@MitarbeiterID 
  AND Tagesdatum BETWEEN @Beginn AND @Ende
  #AND AbwKommentarID IN (2,3,101,200,210,300,310);


        ";
        #endregion

        #region "Austritt"
        /// <summary>
        /// Returns the Wert of active grund 6 entries with comment 310 dated after now. The result
        /// may have no rows or several.
        /// </summary>
        public static readonly string GetAbschlussAustritt = @"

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


        ";
        #endregion

        #region "DelKontoValue"
        /// <summary>
        /// Soft delete with geloschen=2. The lookup in SetKontoValue skips such rows, and its
        /// update keeps them at 2.
        /// </summary>
        public static readonly string DelKontoValue = @"

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abwkonten SET geloschen=2,DateUpdate=now() WHERE ID=@ID;
#DELETE FROM abwkonten WHERE ID=@ID;

        ";
        #endregion

        #region "SetAnnualVacation_V3"
        /// <summary>
        /// Passes the three bound values, in order, to the stored procedure
        /// sp_SetAnnualVacation_V3.
        /// </summary>
        public static readonly string sp_SetAnnualVacation_V3 = @"

set @MitarbeiterID=?;
set @CurrentDate=?;
set @ForceUpdate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetAnnualVacation_V3(@MitarbeiterID,@CurrentDate,@ForceUpdate);

        ";
        #endregion
        #region "sp_SetAnnualVacation_ByCompany_V3"
        /// <summary>
        /// Firm-level variant that passes the firm ID, date and force flag, in order, to
        /// sp_SetAnnualVacation_ByCompany_V3.
        /// </summary>
        public static readonly string sp_SetAnnualVacation_ByCompany_V3 = @"

set @FirmaID=?;
set @CurrentDate=?;
set @ForceUpdate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL sp_SetAnnualVacation_ByCompany_V3(@FirmaID,@CurrentDate,@ForceUpdate);

        ";
        #endregion
    }
}
