' Holds the MySQL statement texts for absence periods (sollzeiten_abwesend) and the absence
' account table abwkonten as string constants. Each statement reads its inputs from the session
' variables named in its leading comment block. Two of them also carry a {CLAUSE_DATE_RANGE}
' placeholder that has to be replaced before the text is executed. The geloschen column serves as
' a marker: the list queries keep only 0, group deletion sets 2, and the group edit sets 3 and
' later turns any remaining 3 into 2.
Namespace Absences.AbsencesSql
Module AbsencesSql


#Region "sollzeiten_abwesend"

    ''' <summary>
    ''' Upserts one absence. ID 0 inserts a new row, while an existing ID takes the duplicate-key
    ''' branch and overwrites the row; the final SELECT returns the row's ID either way, using the
    ''' generated key for ID 0. On insert the confirmer id is stored only when the status is 2, and
    ''' 0 otherwise. On update it changes only when the stored status was below 2 and the new status
    ''' is 2. So a row confirmed by user 7 and saved again at status 2 by user 9 keeps 7. The
    ''' creator and create date are written only on insert.
    ''' </summary>
    Friend Const SetAbwesenheit As String = "

/*
set @ID=?;
set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;
set @MABestaetigt=?;
set @ChefBestaetigt=?;
set @ChefBestaetigtUserId=?;
set @SumSoll=?;

set @GrundID=?;
set @Kommentar=?;
set @KommentarSichtbarkeit=?;
set @Status=?;
set @loguserId=?;
*/

INSERT INTO sollzeiten_abwesend (
    ID,
    mitarbeiterid,
    beginn,
    ende,
    mabestaetigt,
    ChefBestaetigt,
    ChefBestaetigtUserId,
    SumSoll,

    grundid,
    Kommentar,
    KommentarSichtbarkeit,
    status,
    loguser_Updater,
    dateupdate,
    loguser_Creator,
    datecreate
) 
VALUES (
    @ID,
    @MitarbeiterID,
    @Beginn,
    @Ende,
    @MABestaetigt,
    @ChefBestaetigt,
    IF(@Status=2,@ChefBestaetigtUserId,0),
    @SumSoll,

    @GrundID,
    @Kommentar,
    @KommentarSichtbarkeit,
    @Status,
    @loguserId,
    NOW(),
    @loguserId,
    NOW()
    ) 
ON DUPLICATE KEY UPDATE 
    ID=@ID,
    mitarbeiterid=@MitarbeiterID,
    beginn=@Beginn,
    ende=@Ende,
    mabestaetigt=@MABestaetigt,
    ChefBestaetigt=@ChefBestaetigt,
    #Nur updaten, wenn Status 2 frisch gesetzt wird
    ChefBestaetigtUserId=IF(Status<2 AND @Status=2,@ChefBestaetigtUserId,ChefBestaetigtUserId),
    SumSoll=@SumSoll,

    grundid=@GrundID,
    Kommentar=@Kommentar,
    KommentarSichtbarkeit=@KommentarSichtbarkeit,
    status=@Status,
    loguser_Updater=@loguserId,
    dateupdate=NOW()
;

SELECT IF(@ID=0,LAST_INSERT_ID(),@ID) AS AbwID;

"

    ''' <summary>
    ''' Reads one absence by ID whatever its geloschen value. Every join is a LEFT JOIN, so a
    ''' missing reason, confirmer or log user keeps the row and gives empty names through IFNULL.
    ''' </summary>
    Friend Const GetAbwesenheit As String = "

/*
SET @AbwID=?;
*/

SELECT 
	s.ID,
	s.MitarbeiterID, 
	s.Beginn, 
	s.Ende, 
	ig.Ist_ISTZeit,
	s.MABestaetigt, 
	s.ChefBestaetigt,
	s.ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    s.SumSoll,
	s.GrundID, 
	s.Kommentar,
    s.KommentarSichtbarkeit,
	s.Status,
    IFNULL(lu.Name,'') NameUpdate,
    s.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    s.DateCreate 
FROM sollzeiten_abwesend as s
LEFT JOIN istgrund ig ON s.GrundID =ig.Id 
LEFT JOIN mitarbeiter m2 ON m2.Id = s.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = s.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = s.loguser_Creator 
WHERE s.id=@AbwID;


"

    ''' <summary>
    ''' Lists one employee's non-deleted absences by start date. Status 0 returns every status of 0
    ''' or higher, 2 also returns deletion requests (10), and any other value must match exactly.
    ''' The inner join on istgrund drops rows without a matching reason. The placeholder is meant to
    ''' become the overlap test in the trailing comment, which keeps, for example, an absence from
    ''' 28 Feb to 2 Mar for a March range.
    ''' </summary>
    Friend Const GetByUserId As String = "

/*
set @MitarbeiterID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;
*/

SELECT 
    sa.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    SumSoll,
    MABestaetigt, 
    ChefBestaetigt, 
    ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit,
    sa.Kommentar,
    sa.KommentarSichtbarkeit,
    sa.Status,
    IFNULL(lu.Name,'') NameUpdate,
    sa.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    sa.DateCreate 
FROM sollzeiten_abwesend sa
JOIN istgrund ig ON ig.id=Grundid
LEFT JOIN mitarbeiter m2 ON m2.Id = sa.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = sa.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = sa.loguser_Creator 
WHERE MitarbeiterID=@MitarbeiterID 
    AND (
        Status=@Status                   # Nur diesen Status holen
        OR (@Status=2 AND sa.Status=10)  # Bestätigte + Löschanfragen holen
        OR (@Status=0 AND sa.Status>=0)  # ALLE Abwesenheiten holen
        )
    AND sa.geloschen=0  
    {CLAUSE_DATE_RANGE} #AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)
ORDER BY beginn ASC;


"

    ''' <summary>
    ''' Applies the same filter to all employees of a company through mitarbeiter.FirmaID, ordered
    ''' by employee and then by start. Here status 0 returns every status, negative ones included.
    ''' </summary>
    Friend Const GetByCompanyId As String = "

/*
set @CompanyID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;
*/

SELECT 
    sz.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    SumSoll,
    MABestaetigt, 
    ChefBestaetigt, 
    ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit,
    sz.Kommentar,
    sz.KommentarSichtbarkeit,
    Status,
    IFNULL(lu.Name,'') NameUpdate,
    sz.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    sz.DateCreate 
FROM sollzeiten_abwesend sz
JOIN mitarbeiter m ON m.id=sz.mitarbeiterid
JOIN istgrund ig ON ig.id=Grundid 
LEFT JOIN mitarbeiter m2 ON m2.Id = sz.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = sz.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = sz.loguser_Creator 
WHERE m.FirmaID=@CompanyID 
    AND (@Status=0 OR (Status=@Status OR Status=IF(@Status=2,10,@Status)))
    AND sz.geloschen=0  
    {CLAUSE_DATE_RANGE} #AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)
ORDER BY mitarbeiterid,beginn ASC;


"

#End Region

#Region "Abwesenheitskonto"

    ''' <summary>
    ''' Reads one account booking by Id, deleted or not, and exposes MitarbeiterID as UserId and
    ''' Geloschen as Deleted.
    ''' </summary>
    Friend Const GetAbwKontoItem As String = "


/*
SET @Id=1;
*/

SELECT
    a.Id,
    a.Id_Head,
    a.MitarbeiterID UserId,
    a.TurnusId,
    a.GrundId,
    a.Tagesdatum,
    a.Wert,
    a.AbwKommentarId,
    a.ManKommentar,
    a.Geloschen Deleted,
    a.DateCalc,
    a.DateUpdate,
    a.DateCreate 
FROM abwkonten a
WHERE Id=@Id;


"

    Friend Const DelAbwKontoGroupItem As String = "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=2
WHERE Id_Head=@IdHead;

"

    ''' <summary>
    ''' Die Einzelbuchungen einer Gruppe werden als zu bearbeiten (geloschen=3) markiert, um neuberechnet zu werden
    ''' </summary>
    Friend Const SetEditAbwKontoGroupItem As String = "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=3
WHERE Id_Head=@IdHead;

"
    ''' <summary>
    ''' Completes SetEditAbwKontoGroupItem: only rows still at 3 become 2, so rows whose flag was
    ''' changed in between are kept.
    ''' </summary>
    Friend Const ClearEditAbwKontoGroupItem As String = "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=2
WHERE Id_Head=@IdHead AND geloschen=3;

"

    ''' <summary>
    ''' Returns every booking of one group, including rows marked 2 or 3, because geloschen is not
    ''' filtered.
    ''' </summary>
    Friend Const GetAbwKontoGroupItem As String = "


/*
SET @IdHead=1;
*/

SELECT
    a.Id,
    a.Id_Head,
    a.MitarbeiterID UserId,
    a.TurnusId,
    a.GrundId,
    a.Tagesdatum,
    a.Wert,
    a.AbwKommentarId,
    a.ManKommentar,
    a.Geloschen Deleted,
    a.DateCalc,
    a.DateUpdate,
    a.DateCreate 
FROM abwkonten a
WHERE Id_Head=@IdHead;


"

    ''' <summary>
    ''' Lists a company's active group bookings (Id_Head above 0, AbwKommentarId 102, geloschen 0),
    ''' ordered by Id_Head so that each group's rows come out together.
    ''' </summary>
    Friend Const GetAbwKontoGroupItemByCompany As String = "


/*
SET @CompanyId=1;
*/


SELECT
    a.Id,
    a.Id_Head,
    a.MitarbeiterID UserId,
    a.TurnusId,
    a.GrundId,
    a.Tagesdatum,
    a.Wert,
    a.AbwKommentarId,
    a.ManKommentar,
    a.Geloschen Deleted,
    a.DateCalc,
    a.DateUpdate,
    a.DateCreate 
FROM mitarbeiter m 
JOIN abwkonten a ON m.Id = a.MitarbeiterID 
WHERE a.Id_Head > 0 
    AND m.FirmaID = @CompanyId
    AND a.AbwKommentarId = 102 # GRUPPENBUCHUNG
    AND a.geloschen = 0
ORDER BY a.Id_Head;


"
    ''' <summary>
    ''' Computes the next group id as the largest Id_Head in the whole table plus one. An empty
    ''' table gives 1, and a largest value of 41 gives 42.
    ''' </summary>
    Friend Const GetAbwKontoGroupItemMaxId As String = "


SELECT
    IFNULL(MAX(Id_Head),0) + 1 Id_Head
FROM abwkonten a;


"


#End Region

End Module
End Namespace
