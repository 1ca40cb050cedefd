' Holds the SQL text, as string constants, for reading and writing employees, fingerprints,
' activities, functions, departments, responsibilities, member groups, titles and time-sheet
' figures. Most strings start with SET @name=?; lines whose placeholders are bound by position, so
' callers must pass values in the order of those lines; the statement body below the marker then
' works on the session variables. Main records are soft-deleted by setting Geloschen to 2, and
' readers filter on Geloschen=0, or on Geloschen<2 where archived rows (value 1) should count;
' picture and link rows are removed with DELETE instead. Writes are INSERT ... ON DUPLICATE KEY
' UPDATE upserts, and several end with SELECT LAST_INSERT_ID() to hand the row id back. Some
' strings need a call order: SetFingerprintsEditFlag before SetFingerprints, and
' DelResponsibilityMa before SetResponsibilityMa.
Namespace CSQLCmd

    ''' <summary>
    ''' Groups the statements as Shared ReadOnly fields, so they are fixed when the type initialises
    ''' and are read without an instance; no field here runs SQL itself. Where an upsert sets
    ''' DateCreate on insert, its update branch leaves that column out, so the creation time
    ''' survives later saves.
    ''' </summary>
    Friend Class Mitarbeiter
        ''' <summary>
        ''' Reads the live fingerprint rows (Geloschen=0) of one employee, each with finger type,
        ''' template, image, quality and compare index as stored. Rows flagged 2 by
        ''' SetFingerprintsEditFlag are skipped, so an employee without live rows yields an empty
        ''' result rather than an error.
        ''' </summary>
        Public Shared ReadOnly GetFingerprints As String = "

SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    FingerType,
    Template,
    Image,
    Quality,
    CompareIndex 
FROM mitarbeiter_fp 
WHERE MitarbeiterID=@UserID
  AND Geloschen=0;

        "
        ''' <summary>
        ''' Binds six values in the order UserID, FingerType, Template, Image, Quality, CompareIndex
        ''' and writes one fingerprint row. When the insert collides with an existing row on a
        ''' unique key, the same values overwrite that row and Geloschen is forced back to 0. A
        ''' previously flagged row therefore becomes live again instead of being added twice, and
        ''' DateUpdate is refreshed in both branches.
        ''' </summary>
        Public Shared ReadOnly SetFingerprints As String = "

SET @UserID=?;
SET @FingerType=?;
SET @Template=?;
SET @Image=?;
SET @Quality=?;
SET @CompareIndex=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mitarbeiter_fp (
        MitarbeiterID,
        FingerType,
        Template,
        Image,
        Quality,
        CompareIndex,
        Geloschen,
        DateUpdate
    ) 
    VALUES (
        @UserID,
        @FingerType,
        @Template,
        @Image,
        @Quality,
        @CompareIndex,
        0,
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        MitarbeiterID=@UserID,
        FingerType=@FingerType,
        Template=@Template,
        Image=@Image,
        Quality=@Quality,
        CompareIndex=@CompareIndex,
        Geloschen=0,
        dateupdate=NOW();

        "
        ''' <summary>
        ''' Flags every live fingerprint row of one employee with Geloschen=2. When SetFingerprints
        ''' calls for the kept fingers follow, each rewritten row that collides with its old row is
        ''' set back to 0 by that upsert. Rows not written again stay at 2 and drop out of
        ''' GetFingerprints. Running this flag after the saves instead would hide the freshly saved
        ''' fingers as well.
        ''' </summary>
        Public Shared ReadOnly SetFingerprintsEditFlag As String = "

SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter_fp 
   SET
    Geloschen=2
WHERE MitarbeiterID=@UserID 
  AND Geloschen=0;
      

        "

        Public Shared ReadOnly GetUsernameInUse As String = "

set @FirmaID=?;
set @MitarbeiterID=?;
set @Benutzername=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT count(*) as Name FROM mitarbeiter WHERE Benutzername=@Benutzername AND id<>@MitarbeiterID  AND geloschen<2/*AND firmaID=@FirmaID*/;

        "

        ''' <summary>
        ''' Returns a default activity id for one employee: the stored TaetigkeitID unless it is
        ''' NULL or 0, otherwise the lowest taetigkeit id in the employee's company. Because it uses
        ''' MIN without GROUP BY, the inner query yields one row even when the join matches nothing,
        ''' with NULL columns, and the outer IFNULL maps that to 0. Example: TaetigkeitID 0 with
        ''' company activities 14, 9 and 22 gives 9. An unknown employee, or a company with no
        ''' taetigkeit rows, gives 0.
        ''' </summary>
        Public Shared ReadOnly GetStdTaetigkeitID As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT IFNULL(
  (SELECT
      IF(ISNULL(m.TaetigkeitID) OR m.TaetigkeitID=0,
      /*THEN*/MIN(t.ID),
      /*ELSE*/m.TaetigkeitID
      ) AS TaetigkeitID
  FROM mitarbeiter AS m 
  JOIN taetigkeit AS t ON m.firmaid=t.firmaid
  WHERE m.id=@MitarbeiterID LIMIT 1)
,0);

        "

        ''' <summary>
        ''' Lists the live employees (geloschen=0) of one company for a selection dialog. Function
        ''' and department are optional: a missing link comes back as id 0 and an empty name through
        ''' IFNULL, so 0 can be read as none. FirmaID and FirmaName come from a LEFT JOIN without
        ''' IFNULL and are NULL when the company row is absent.
        ''' </summary>
        Public Shared ReadOnly GetMemberListDialog As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    m.ID,
    m.Nachname, 
    m.Vorname,
    IFNULL(f.id,0) as FunktionID,
    IFNULL(f.name,'') as FunktionName,
    IFNULL(a.id,0) as AbteilungID,
    IFNULL(a.name,'') as AbteilungName,
    fa.id AS FirmaID,
    fa.Name AS FirmaName
FROM mitarbeiter as m 
LEFT JOIN firma as fa ON fa.id=m.firmaid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
LEFT JOIN abteilung a ON a.id=m.abteilungid
WHERE m.firmaID=@FirmaID
AND m.geloschen=0
;

        "

        Public Shared ReadOnly GetMemberList As String = "

SET @FirmaID=?;
SET @FirmengruppeID=?;
SET @IsArchive=?;
SET @WithImages=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	m.ID,
	m.ExterneMAID,
	m.FirmaID,
	m.farbe as intFarbe, 
	'' as Farbe, 
    m.Benutzername,
	IFNULL(ti.Name,'') as Titel,
	m.Kuerzel,
	m.Nachname, 
	m.Vorname,
	m.Email,
	IFNULL(f.farbe,0) as FarbeFunktion,
	IFNULL(f.id,0) as FunktionID,
	IFNULL(f.name,'') as Funktion,
	IFNULL(a.id,0) as AbteilungID,
	IFNULL(a.name,'') as Abteilung,
	fa.Name AS Firma,
	IFNULL(t.name,'') as 'Std. Tätigkeit',  
	m.LastLoginDate as 'Letzter Login',
	m.IsLockedOut as 'Login gesperrt', 
	m.IsAutoBook, 
	
	#IMAGE
	IFNULL(mi.Image,0) Image,
	m.EintrittsDatum,
	m.IsAlternativeDRStart,
	m.AlternativeDRStart,
	m.AustrittsDatum,
	m.Geloschen

FROM mitarbeiter as m
JOIN firma AS fa ON m.FirmaID = fa.id  
LEFT JOIN mitarbeiter_image AS mi ON m.id=mi.MitarbeiterID AND @WithImages=1
LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
LEFT JOIN abteilung a ON a.id=m.abteilungid
LEFT JOIN titel ti ON ti.Id=m.TitelID 
WHERE (fa.id=@FirmaID OR fa.FirmengruppeID=@FirmengruppeID)
	AND (m.geloschen=@IsArchive OR (@IsArchive=-1 AND m.geloschen<=1))
;

        "

        Public Shared ReadOnly GetMemberList_CompGroupTasks As String = "

SET @FGID=?;
SET @FirmaID=?;
SET @Startdate=?;
SET @Enddate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    m.ID,
    m.ExterneMAID,
	m.FirmaID,
    m.farbe as intFarbe, 
    '' as Farbe, 
    m.Benutzername,
    IFNULL(ti.Name,'') as Titel,
    m.Kuerzel,
    m.Nachname, 
    m.Vorname,
    m.Email,

    IFNULL(f.farbe,0) as FarbeFunktion,
    IFNULL(f.id,0) as FunktionID,
    IFNULL(f.name,'') as Funktion,
    IFNULL(a.id,0) as AbteilungID,
    IFNULL(a.name,'') as Abteilung,
	fa.Name AS Firma,
    IFNULL(t.name,'') as 'Std. Tätigkeit',  
    m.LastLoginDate as 'Letzter Login',
    m.IsLockedOut as 'Login gesperrt',
    m.IsAutoBook,

    #IMAGE
    IFNULL(mi.Image,0),
    m.EintrittsDatum,
    m.IsAlternativeDRStart,
    m.AlternativeDRStart,
    m.AustrittsDatum
FROM (
    SELECT 
        m.*
    FROM mitarbeiter m
    WHERE m.firmaid=@firmaid AND m.geloschen=0

    UNION

   SELECT
	  m2.*
    FROM mitarbeiter m2
    JOIN firma f ON m2.FirmaID=f.id
    #onetime deviation
    LEFT JOIN sollzeiten_ohneturnus sa ON m2.id=sa.mitarbeiterid AND sa.geloschen=0 AND sa.Beginn BETWEEN @Startdate AND @Enddate
    LEFT JOIN taetigkeit t2 ON sa.taetigkeitID=t2.id
    #repeating deviation
    LEFT JOIN sz_deviation_rep EV ON EV.mitarbeiterID=m2.ID AND EV.geloschen=0
    LEFT JOIN sz_deviation_rep_meta EM1 ON EM1.`sz_deviation_repid` = EV.`id`
    LEFT JOIN sz_deviation_rep_lines EL ON EV.id=EL.sz_deviation_repid 
    LEFT JOIN taetigkeit t3 ON EL.taetigkeitID=t3.id 
    WHERE f.FirmengruppeID=@FGID AND m2.firmaid<>@firmaid AND m2.geloschen=0
    AND (
        #Dev
        (NOT ISNULL(sa.id) AND t2.firmaid=@firmaid)
        OR
        #RepDev
        (EM1.Date_start <= @Enddate AND EM1.Date_End >= @Startdate AND t3.FirmaID=@firmaid)
    )
    GROUP BY m2.Id
) AS m
LEFT JOIN mitarbeiter_image AS mi ON m.id=mi.MitarbeiterID
LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
LEFT JOIN abteilung a ON a.id=m.abteilungid
LEFT JOIN titel ti ON ti.Id=m.TitelID 
JOIN firma fa ON fa.id = m.FirmaId
;

        "

        Public Shared ReadOnly GetMemberList_FG As String = "

set @FGID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    fi.name as f_Name,
    m.ID,
    m.farbe as intFarbe, 
    '' as Farbe, 
    m.Nachname, 
    m.Vorname,
    IFNULL(f.farbe,0) as FarbeFunktion,
    IFNULL(f.name,'') as Funktion,
    IFNULL(a.name,'') as 'Abteilung',     
    IFNULL(t.name,'') as 'Std. Tätigkeit',
    m.LastLoginDate as 'Letzter Login',
    m.IsLockedOut as 'Login gesperrt' 

    FROM mitarbeiter as m 
    LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
    LEFT JOIN funktion as f ON f.id=m.funktionid
    LEFT JOIN abteilung as a ON a.id=m.abteilungid
    JOIN firma as fi ON fi.id=m.firmaid
    WHERE fi.FirmenGruppeID=@FGID  AND m.geloschen=0;

        "

        Public Shared ReadOnly GetMemberList_FG_Vac As String = "

set @f_ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @fgID=IFNULL((SELECT FirmengruppeID FROM firma WHERE id=@f_ID),0);

SELECT 
    fg.ID as fg_ID, 
    f.ID as f_ID,
    f.name as f_Name,
    m.ID as m_ID, 
    m.Nachname as m_Nachname, 
    m.Vorname as m_Vorname,
    m.Farbe as m_Farbe,  
    IFNULL(fu.ID,0) AS FunktionID,
    IFNULL(fu.Name,'') AS Funktion
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid
LEFT JOIN funktion AS fu ON m.funktionid=fu.id
WHERE fg.id=@fgid AND m.geloschen=0
ORDER BY IF(@f_ID=f.ID,1,2),fg.id, f.id, m.nachname; 

            "

        ''' <summary>
        ''' Loads one employee for editing: the master fields, the URL_ settings, the alternative
        ''' start flag and date, token, payroll id, notes and the stored passwort column. It also
        ''' returns the picture from mitarbeiter_image, or 0 when none exists. No Geloschen filter
        ''' is applied, so archived and deleted employees load as well. The picture column has no
        ''' alias.
        ''' </summary>
        Public Shared ReadOnly GetMember As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ID,
    ExterneMAID,
    Nachname,
    Vorname,
    FirmaID,
    TaetigkeitID,
    FunktionID,
    AbteilungID,
    Adresse1,
    Adresse2,
    PLZ,
    Ort,
    Email,
    Mobil,
    AnredeID,
    TitelID,
    Kuerzel,
    Geburtsdatum,
    VersNr,
    EintrittsDatum,
    AustrittsDatum,
    FeiertageLautID,
    IsGleitzeit,
    Farbe,
    Kommentar,
    Benutzername,
    Passwort,
    IsLockedOut,

    IsAutoBook,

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

    IsAlternativeDRStart,
    AlternativeDRStart,

    Token,

    LohnverrMAID,
    Notes,

    #IMAGE
    IFNULL(mi.Image,0)

FROM mitarbeiter
LEFT JOIN mitarbeiter_image AS mi ON mitarbeiter.id=mi.MitarbeiterID
WHERE ID=@MitarbeiterID;

        "

        ''' <summary>
        ''' Counts the employees holding a function, including archived ones (geloschen&lt;2) but
        ''' not those at 2. A result of 0 means no live or archived employee still refers to the
        ''' function.
        ''' </summary>
        Public Shared ReadOnly GetMemberByFunction_Count As String = "

SET @FunktionID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM mitarbeiter
WHERE geloschen <2 AND FunktionID=@FunktionID;

        "

        ''' <summary>
        ''' Saves an employee with one upsert and returns its id. Forty values are bound in the
        ''' order of the SET lines, which differs from the column order of GetMember, so callers
        ''' must follow this list. On a key collision every bound field is overwritten, while
        ''' DateCreate, FeiertageLautID, Kommentar, Token and Geloschen keep their stored values.
        ''' The update branch sets ID=LAST_INSERT_ID(ID), which leaves the id unchanged but makes
        ''' LAST_INSERT_ID() return it. The final SELECT therefore yields the existing id after an
        ''' update and the generated id after a fresh insert.
        ''' </summary>
        Public Shared ReadOnly SetMember As String = "

set @ID=?;
set @ExterneMAID=?;
set @AnredeID=?;
set @TitelID=?;
SET @Kuerzel=?;
set @Nachname=?;
set @Vorname=?;

set @FirmaID=?;
set @TaetigkeitID=?;
set @FunktionID=?;
set @AbteilungID=?;
set @Adresse1=?;
set @Adresse2=?;
set @PLZ=?;

set @Ort=?;
set @EMail=?;
set @Mobil=?;
set @Geburtsdatum=?;
set @VersNr=?;
set @Eintrittsdatum=?;
set @Austrittsdatum=?;
set @IsGleitzeit=?;

set @Farbe=?;
set @Benutzername=?;
set @Passwort=?;
set @IsLockedOut=?;

set @IsAutoBook=?;

set @URL_IsAutoCalc=?;
set @URL_IsSechsteWoche=?;
set @URL_SechsteWoche=?;
set @URL_IsSiebteWoche=?;
set @URL_SiebteWoche=?;
set @URL_SiebteWocheEnde=?;
set @URL_IsNeuerAnspruch=?;
set @URL_NeuerAnspruch=?;
set @URL_MonateAliquot=?;
#DR
set @IsAlternativeDRStart=?;
set @AlternativeDRStart=?;

SET @LohnverrMAID=?;
SET @Notes=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mitarbeiter (
        ID,
        ExterneMAID,
        anredeid,
        titelid,
        kuerzel,
        nachname,
        vorname,

        firmaid,
        taetigkeitid,
        funktionid,
        AbteilungID,
        adresse1,
        adresse2,
        plz,

        ort,
        email,
        mobil,
        geburtsdatum,
        versnr,
        eintrittsdatum,
        austrittsdatum,
        IsGleitzeit,

        farbe,
        benutzername,
        passwort,
        IsLockedOut,

        IsAutoBook,

        URL_IsAutoCalc,
        URL_IsSechsteWoche,
        URL_SechsteWoche,
        URL_IsSiebteWoche,
        URL_SiebteWoche,
        URL_SiebteWocheEnde,
        URL_IsNeuerAnspruch,
        URL_NeuerAnspruch,
        URL_MonateAliquot, 

        IsAlternativeDRStart,
        AlternativeDRStart,

        LohnverrMAID,
        Notes,
    
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @ExterneMAID,
        @AnredeID,
        @TitelID,
        @Kuerzel,
        @Nachname,
        @Vorname,

        @FirmaID,
        @TaetigkeitID,
        @FunktionID,
        @AbteilungID,
        @Adresse1,
        @Adresse2,
        @PLZ,

        @Ort,
        @EMail,
        @Mobil,
        @Geburtsdatum,
        @VersNr,
        @Eintrittsdatum,
        @Austrittsdatum,
        @IsGleitzeit,

        @Farbe,
        @Benutzername,
        @Passwort,
        @IsLockedOut,

        @IsAutoBook,
    
        @URL_IsAUtoCalc,
        @URL_IsSechsteWoche,
        @URL_SechsteWoche,
        @URL_IsSiebteWoche,
        @URL_SiebteWoche,
        @URL_SiebteWocheEnde,
        @URL_IsNeuerAnspruch,
        @URL_NeuerAnspruch,
        @URL_MonateAliquot,

        @IsAlternativeDRStart,
        @AlternativeDRStart,

        @LohnverrMAID,
        @Notes,

        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        ID=LAST_INSERT_ID(ID),
        ExterneMAID=@ExterneMAID,
        anredeid=@AnredeID,
        titelid=@TitelID,
        kuerzel=@Kuerzel,
        nachname=@Nachname,
        vorname=@Vorname,

        firmaid=@FirmaID,
        taetigkeitid=@TaetigkeitID,
        funktionid=@FunktionID,
        AbteilungID=@AbteilungID,
        adresse1=@Adresse1,
        adresse2=@Adresse2,
        plz=@PLZ,

        ort=@Ort,
        email=@EMail,
        mobil=@Mobil,
        geburtsdatum=@Geburtsdatum,
        versnr=@VersNr,
        eintrittsdatum=@Eintrittsdatum,
        austrittsdatum=@Austrittsdatum,
        IsGleitzeit=@IsGleitzeit,

        farbe=@Farbe,
        benutzername=@Benutzername,
        passwort=@Passwort,
        IsLockedOut=@IsLockedOut,

        IsAutoBook=@IsAutoBook,

        URL_IsAutoCalc=@URL_IsAutoCalc,
        URL_IsSechsteWoche=@URL_IsSechsteWoche,
        URL_SechsteWoche=@URL_SechsteWoche,
        URL_IsSiebteWoche=@URL_IsSiebteWoche,
        URL_SiebteWoche=@URL_SiebteWoche,
        URL_SiebteWocheEnde=@URL_SiebteWocheEnde,
        URL_IsNeuerAnspruch=@URL_IsNeuerAnspruch,
        URL_NeuerAnspruch=@URL_NeuerAnspruch,
        URL_MonateAliquot=@URL_MonateAliquot,

        IsAlternativeDRStart=@IsAlternativeDRStart,
        AlternativeDRStart=@AlternativeDRStart,

        LohnverrMAID=@LohnverrMAID,
        Notes=@Notes,

        dateupdate=NOW();

SELECT LAST_INSERT_ID();

        "

        ''' <summary>
        ''' Stores an employee picture with its size in KB, binding ID, image data and size in that
        ''' order. On a key collision the existing row is overwritten with the new data and size.
        ''' GetMember and the member lists read the picture back by joining mitarbeiter_image on
        ''' MitarbeiterID.
        ''' </summary>
        Public Shared ReadOnly SetMemberPic As String = "

set @ID=?;
set @ImageData=?;
set @ImageSizeKB=?;


###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mitarbeiter_image (
        MitarbeiterID,
        Image,
        ImageSizeKB
    ) 
    VALUES (
        @ID,
        @ImageData,
        @ImageSizeKB
    ) 
ON DUPLICATE KEY UPDATE 
        MitarbeiterID=@ID,
        Image=@ImageData,
        ImageSizeKB=@ImageSizeKB;


        "

        ''' <summary>
        ''' Lädt die Angaben eines Mitarbeiters in eine neue Firma respektive FirmenGruppe.
        ''' </summary>
        ''' <remarks>Die Soll-Zeiten werden momentan nicht mit dem Clonen geladen.</remarks>
        Public Shared ReadOnly CloneMember As String = "

SET @Id=?;
#Die Ziel-CompanyId, wenn aus anderer Company aus Firmengruppe kopiert wird
SET @CompanyId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mitarbeiter 
(
	Nachname,
	Vorname,
	FirmaID,
	TaetigkeitID,
	FunktionID,	
	AbteilungID,
	Adresse1,
	Adresse2,
	PLZ,	
	ORT,
	Email,
	Mobil,
	AnredeID,
	TitelID,
	Geburtsdatum,
	VersNR,

	FeiertageLautID,
	IsGleitzeit,
	Farbe,
	Kommentar,
								
	URL_IsSechsteWoche,
	URL_SechsteWoche,
	URL_IsSiebteWoche,
	URL_SiebteWoche,
	URL_IsNeuerAnspruch, 					
	URL_NeuerAnspruch, 
	URL_MonateAliquot,
	
    Geloschen,
	DateUpdate,				
	DateCreate				
)
SELECT 
	CONCAT(Nachname,'<Kopie>'),
	Vorname,
	@CompanyId FirmaID,
	IFNULL(t2.id,0) TaetigkeitID,
	IFNULL(f2.id,0) FunktionID,
	IFNULL(a2.id,0) AbteilungID,
	Adresse1,
	Adresse2,
	PLZ,
	Ort,
	Email,
	Mobil,
	AnredeID,
	TitelID,
	Geburtsdatum,
	VersNR,

	FeiertageLautID,
	IsGleitzeit,
	m.Farbe,
	Kommentar,
								
	URL_IsSechsteWoche,
	URL_SechsteWoche,
	URL_IsSiebteWoche,
	URL_SiebteWoche,
	URL_IsNeuerAnspruch, 					
	URL_NeuerAnspruch, 
	URL_MonateAliquot,
				
    m.Geloschen,
	NOW() DateUpdate,				
	NOW() DateCreate				
FROM mitarbeiter m
# Hole gleichnamige Tätigkeit/Funktion/Abteilung
# aus neuer Firma bei Kopie aus Firmengruppe
LEFT JOIN taetigkeit t ON t.Id=m.TaetigkeitID
LEFT JOIN taetigkeit t2 ON t2.FirmaID=@CompanyId AND t.Name = t2.Name AND t2.Geloschen=0
LEFT JOIN funktion f ON f.Id=m.FunktionID
LEFT JOIN funktion f2 ON f2.FirmaID=@CompanyId AND f.Name = f2.Name AND f2.Geloschen=0
LEFT JOIN abteilung a ON a.Id=m.AbteilungId
LEFT JOIN abteilung a2 ON a2.FirmaID=@CompanyId AND a.Name = a2.Name AND a2.Geloschen=0
WHERE m.id=@ID;

SET @NewID=(SELECT LAST_INSERT_ID());

#Mitarbeiterrechtegruppen uebernehmen
INSERT INTO usradm_groups_usr
	(UsrAdm_GroupsID, MitarbeiterID, DateUpdate)
SELECT
	u.UsrAdm_GroupsID, @NewID,	NOW()
FROM usradm_groups_usr u
WHERE u.MitarbeiterID = @ID;

#return the new userid
SELECT @NewID;

        "

        ''' <summary>
        ''' Soft-deletes an employee by setting geloschen to 2 and stamping DateUpdate. The row
        ''' stays, but queries that filter on geloschen=0 or geloschen&lt;2 no longer return it.
        ''' Picture, fingerprint and group-membership rows are left in place.
        ''' </summary>
        Public Shared ReadOnly DelMember As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    geloschen=2,
    DateUpdate=now()
WHERE id=@mitarbeiterid;

        "

        ''' <summary>
        ''' Physically removes the picture row of one employee, after which the IFNULL(mi.Image,0)
        ''' columns of GetMember and the member lists return 0. For an employee without a picture,
        ''' the statement simply affects no rows.
        ''' </summary>
        Public Shared ReadOnly DelMemberPic As String = "

set @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM mitarbeiter_image
WHERE mitarbeiterid=@UID;

        "


        Public Shared ReadOnly ArchiveMember As String = "

SET @MitarbeiterID=?;
SET @IsArchive=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    geloschen=@IsArchive,
    DateUpdate=now()
WHERE id=@mitarbeiterid;

        "

        ''' <summary>
        ''' Toggles the lock flag: MOD(islockedout+1,2) maps 0 to 1 and 1 to 0. MySQL evaluates
        ''' single-table UPDATE assignments left to right, so the IF already sees the new flag.
        ''' After unlocking (new value 0), FailedPasswordAttemptCount is reset to 0; after locking
        ''' (new value 1), it keeps its count. Moving the counter assignment above the flag would
        ''' invert this.
        ''' </summary>
        Public Shared ReadOnly SetMitarbeiter_IsLocked As String = "

set @mitarbeiterid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    islockedout=MOD(islockedout+1,2),
    FailedPasswordAttemptCount=IF(islockedout=1,FailedPasswordAttemptCount,0),
    DateUpdate=now()
WHERE id=@mitarbeiterid;


        "

        ''' <summary>
        ''' Reads the stored passwort column of one employee by id, without a Geloschen or lock
        ''' filter. An unknown id returns no row.
        ''' </summary>
        Public Shared ReadOnly GetPasswort As String = "

set @mitarbeiterid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    passwort
FROM mitarbeiter

WHERE id=@mitarbeiterid;


        "

        ''' <summary>
        ''' Reads pwdsalt of one employee by id, without filtering on state, and an unknown id
        ''' returns no row. SetPasswort writes this column together with pwdHash.
        ''' </summary>
        Public Shared ReadOnly GetSalt As String = "

set @UserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    pwdsalt
FROM mitarbeiter

WHERE id=@UserId;


        "

        ''' <summary>
        ''' The parameter order is Passwort, then the staff id, then pwdHash, then pwdSalt. The
        ''' id is second.
        ''' </summary>
        Public Shared ReadOnly SetPasswort As String = "

set @Passwort=?;
set @mitarbeiterid=?;
set @pwdHash=?;
set @pwdSalt=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    Passwort=@Passwort,
    pwdHash=@pwdHash,
    pwdSalt=@pwdSalt,
    DateUpdate=now()

WHERE id=@mitarbeiterid;


        "

        ''' <summary>
        ''' Gibt den Urlaubjahrbeginn per MitarbeiterID zurück
        ''' </summary>
        Public Shared ReadOnly GetVacYearStart As String = "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	DATE(IF(URL_IsNeuerAnspruch=1,
			URL_NeuerAnspruch,
			Eintrittsdatum
		)) URL_Start
FROM mitarbeiter
WHERE ID=@MitarbeiterID; 


        "


        ''' <summary>
        ''' Lädt token des Mitarbeiters
        ''' </summary>
        ''' <value>String token of user</value>
        Public Shared ReadOnly GetToken As String = "

SET @UserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    token 
FROM mitarbeiter 
WHERE id=@UserId AND Geloschen=0 AND IsLockedOut=0;

        "

        ''' <summary>
        ''' Setzt den token des Mitarbeiters auf @Token
        ''' </summary>
        ''' <value>String token, nothing returned</value>
        Public Shared ReadOnly SetToken As String = "

SET @UserId=?;
SET @Token=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter SET token=@Token
WHERE id=@UserID;

        "


        ''' <summary>
        ''' Lädt ob Token des Mitarbeiters existiert
        ''' </summary>
        ''' <value>Anzahl der Mitarbeiter mit diesem token.</value>
        Public Shared ReadOnly GetTokenExists As String = "

SET @Token=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID) FROM mitarbeiter WHERE token=@Token;

        "

        Public Shared ReadOnly GetIstGruende As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    ig.Id, 
    ig.Zeichen,
    ig.Name, 
    IFNULL(igf.farbe,ig.Farbe) Farbe, 
    ig.GanztagsGrund, 
    ig.NichtInDropdown,
    ig.Ist_IstZeit,
    ig.Visible 
FROM istgrund ig
LEFT JOIN istgrund_farbe igf ON ig.id=igf.IstGrundID  AND igf.FirmaID=@FirmaID
;
        "

        ''' <summary>
        ''' ERsetzt den Datensatz der Tätigkeit - Legt unter Berücksichtigung der PK den Datensatz neu an / Ersetzt den Update-Zeitpunkt des vorhandenen Datensatzes
        ''' </summary>
        Public Shared ReadOnly SetTaetigkeit As String = "

set @id=?;
set @FirmaID=?;
set @Name=?;
set @Kurz=?;
set @ShowKurz=?;
set @minanzmode=?;
set @MinAnz=?;
set @MinAnzAdvancedFrom=?;
set @MinAnzAdvancedTo=?;
set @minanzadvanced=?;
set @Farbe=?;
set @ForceColor=?;
set @Visible=?;
SET @Bereitschaft=?;
SET @AllIn=?;
SET @PayoutLZ=?;
SET @IgnoreOverlap=?;
SET @Turnus1=?;
SET @ShowKurzInPlaner=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO taetigkeit (
        ID,
        firmaid,
        name,
        kurz,
        showkurz,
        minanzmode, 
        minanz, 
        MinAnzAdvancedFrom,
        MinAnzAdvancedTo,
        minanzadvanced, 
        farbe,
        forcecolor,
        visible,
        bereitschaft,
        allin,
        PayoutLZ,
        IgnoreOverlap,
        Turnus1,
        ShowKurzInPlaner,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        @Kurz,
        @ShowKurz,
        @minanzmode, 
        @minanz, 
        @MinAnzAdvancedFrom,
        @MinAnzAdvancedTo,
        @minanzadvanced, 
        @Farbe,
        @ForceColor,
        @Visible,
        @bereitschaft,
        @AllIn,
        @PayoutLZ,
        @IgnoreOverlap,
        @Turnus1,
        @ShowKurzInPlaner,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        id=LAST_INSERT_ID(@id),
        name=@Name,
        kurz=@Kurz,
        showkurz=@ShowKurz,
        minanzmode=@minanzmode,
        minanz=@MinAnz,
        MinAnzAdvancedFrom=@MinAnzAdvancedFrom,
        MinAnzAdvancedTo=@MinAnzAdvancedTo,
        minanzadvanced=@minanzadvanced,
        farbe=@Farbe,
        ForceColor=@ForceColor,
        visible=@Visible,
        bereitschaft=@bereitschaft,
        allin=@AllIn,
        PayoutLZ=@PayoutLZ,
        IgnoreOverlap=@IgnoreOverlap,
        Turnus1=@Turnus1,
        ShowKurzInPlaner=@ShowKurzInPlaner,
        dateupdate=NOW();

SELECT LAST_INSERT_ID();

        "


        ''' <summary>
        ''' Upsert einer Tätigkeit mit den Spalten, die frmTaetigkeit speichert (ohne MinAnz-Modus, LZ-Auszahlung, Turnus1).
        ''' </summary>
        Public Shared ReadOnly SetTaetigkeiten As String = "

set @id=?;
set @FirmaID=?;
set @Name=?;
set @Kurz=?;
set @ShowKurz=?;
set @MinAnz=?;
set @Farbe=?;
set @ForceColor=?;
set @Visible=?;
SET @Bereitschaft=?;
set @AllIn=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO taetigkeit (
        ID,
        firmaid,
        name,
        kurz,
        showkurz,
        minanz,
        farbe,
        forcecolor,
        visible,
        bereitschaft,
        allin,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        @Kurz,
        @ShowKurz,
        @MinAnz,
        @Farbe,
        @ForceColor,
        @Visible,
        @bereitschaft,
        @AllIn,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        name=@Name,
        kurz=@Kurz,
        showkurz=@ShowKurz,
        minanz=@MinAnz,
        farbe=@Farbe,
        ForceColor=@ForceColor,
        visible=@Visible,
        bereitschaft=@bereitschaft,
        allin=@AllIn,
        dateupdate=NOW();

        "

        ''' <summary>
        ''' Soft-deletes an activity (Geloschen=2), so GetTaetigkeiten omits it. Employees pointing
        ''' to it keep their TaetigkeitID, and the member lists, which LEFT JOIN taetigkeit without
        ''' a Geloschen filter, still show its name.
        ''' </summary>
        Public Shared ReadOnly DelTaetigkeit As String = "

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE taetigkeit
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        "

        ''' <summary>
        ''' Lädt alle Tätigkeiten, die nicht geloescht sind
        ''' </summary>
        Public Shared ReadOnly GetTaetigkeiten As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    id, 
    firmaid, 
    name, 
    kurz, 
    showkurz, 
    minanzmode, 
    minanz, 
    MinAnzAdvancedFrom,
    MinAnzAdvancedTo,
    minanzadvanced, 
    farbe, 
    forcecolor, 
    visible, 
    Bereitschaft, 
    allin,
    PayoutLZ,
    IgnoreOverlap,
    Turnus1,
    ShowKurzInPlaner
FROM taetigkeit 
WHERE firmaID=@FirmaID AND geloschen=0 
ORDER BY name;

        "

        ''' <summary>
        ''' Lädt alle Tätigkeiten, die nicht geloescht sind, an Hand der CompanyId der aufrufenden User,
        ''' filtert nach FirmengruppeID was auch bedeutet, dass aus gesperrten Firmen die Tätigkeiten nicht geladen werden.
        ''' </summary>
        Public Shared ReadOnly GetTaetigkeiten_CompanyGroup As String = "

set @CompanyId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    t.id,
    t.firmaid, 
    CONCAT(t.Name,' (',CONVERT(f.Short,CHAR),')') AS Name,
    t.kurz,
    t.showkurz,
    t.minanzmode, 
    t.minanz, 
    t.MinAnzAdvancedFrom,
    t.MinAnzAdvancedTo,
    t.minanzadvanced, 
    t.farbe, 
    t.forcecolor,
    t.visible,
    t.Bereitschaft,
    t.allin,
    t.PayoutLZ,
    t.IgnoreOverlap,
    t.Turnus1,
    t.ShowKurzInPlaner
FROM taetigkeit t
JOIN firma f ON t.firmaid=f.id
JOIN firmengruppe fg ON f.FirmengruppeID=fg.Id
JOIN firma f2 ON f2.FirmengruppeID=fg.id
WHERE f2.Id=@CompanyId AND t.geloschen=0 AND f.Islockedout=0
ORDER BY t.firmaid,t.name;


        "
        ''' <summary>
        ''' Lists the live functions of one company ordered by name, with the MinAnz settings,
        ''' colour and AllowFeeEdit that SetFunktion writes.
        ''' </summary>
        Public Shared ReadOnly GetFunktionen As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name,kurz, showkurz, minanzmode, minanz,MinAnzAdvancedFrom, MinAnzAdvancedTo,minanzadvanced,farbe, AllowFeeEdit FROM funktion 
WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        "

        ''' <summary>
        ''' ERsetzt den Datensatz der Funktion - Legt unter Berücksichtigung der PK den Datensatz neu an / Ersetzt den Update-Zeitpunkt des vorhandenen Datensatzes
        ''' </summary>
        Public Shared ReadOnly SetFunktion As String = "

SET @id=?;
SET @FirmaID=?;
SET @Name=?;
SET @Kurz=?;
set @ShowKurz=?;
set @minanzmode=?;
set @MinAnz=?;
set @MinAnzAdvancedFrom=?;
set @MinAnzAdvancedTo=?;
set @minanzadvanced=?;
SET @Farbe=?;
SET @AllowFeeEdit=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO funktion (
        ID,
        firmaid,
        name,
        kurz,
        showkurz,
        minanzmode,
        minanz,
        MinAnzAdvancedFrom,
        MinAnzAdvancedTo,
        minanzadvanced,
        farbe,
        AllowFeeEdit,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        @Kurz,
        @ShowKurz,
        @minanzmode,
        @MinAnz,
        @MinAnzAdvancedFrom,
        @MinAnzAdvancedTo,
        @minanzadvanced,
        @Farbe,
        @AllowFeeEdit,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        name=@Name,
        Kurz=@Kurz,
        ShowKurz=@ShowKurz,
        
        minanzmode=@minanzmode,
        minanz=@MinAnz,
        MinAnzAdvancedFrom=@MinAnzAdvancedFrom,
        MinAnzAdvancedTo=@MinAnzAdvancedTo,
        minanzadvanced=@minanzadvanced,
        farbe=@Farbe,
        AllowFeeEdit=@AllowFeeEdit,
        dateupdate=NOW();

        "

        ''' <summary>
        ''' Upsert einer Funktion mit den Spalten, die frmFunktion speichert (Name, MinAnz, Farbe).
        ''' </summary>
        Public Shared ReadOnly SetFunktionen As String = "

set @id=?;
set @FirmaID=?;
set @Name=?;
set @MinAnz=?;
set @Farbe=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO funktion (
        ID,
        firmaid,
        name,
        minanz,
        farbe,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        @MinAnz,
        @Farbe,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        name=@Name,
        minanz=@MinAnz,
        farbe=@Farbe,
        dateupdate=NOW();

        "

        ''' <summary>
        ''' Soft-deletes a function (Geloschen=2), so GetFunktionen omits it.
        ''' GetMemberByFunction_Count shows beforehand whether live or archived employees still
        ''' refer to it.
        ''' </summary>
        Public Shared ReadOnly DelFunktion As String = "

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE funktion
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        "

        ''' <summary>
        ''' Lists the live departments of one company with their colour, ordered by name.
        ''' </summary>
        Public Shared ReadOnly GetAbteilungen As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name,  farbe FROM abteilung WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        "

        ''' <summary>
        ''' ERsetzt den Datensatz der Abteilung - Legt unter Berücksichtigung der PK den Datensatz neu an / Ersetzt den Update-Zeitpunkt des vorhandenen Datensatzes
        ''' </summary>
        Public Shared ReadOnly SetAbteilung As String = "

set @id=?;
set @FirmaID=?;
set @Name=?;
set @Farbe=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO abteilung (
        ID,
        firmaid,
        name,
        farbe,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        @Farbe,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        name=@Name,
        farbe=@Farbe,
        dateupdate=NOW();

        "

        ''' <summary>
        ''' Soft-deletes a department (Geloschen=2). Employees keep their AbteilungID, and the
        ''' member lists still resolve its name because their department join does not check
        ''' Geloschen.
        ''' </summary>
        Public Shared ReadOnly DelAbteilung As String = "

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abteilung
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        "
        ''' <summary>
        ''' Lists the live responsibilities of one company, ordered by name.
        ''' </summary>
        Public Shared ReadOnly GetResponsibilities As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name FROM responsibility WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        "

        ''' <summary>
        ''' ERsetzt den Datensatz der Verantwortlichen - Legt unter Berücksichtigung der PK den Datensatz neu an / Ersetzt den Update-Zeitpunkt des vorhandenen Datensatzes
        ''' </summary>
        ''' <value>int ID, int FirmaID, String Name</value>
        Public Shared ReadOnly SetResponsibility As String = "

SET @id=?;
SET @FirmaID=?;
SET @Name=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO responsibility (
        ID,
        firmaid,
        name,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 
        id=LAST_INSERT_ID(id),
        name=@Name,
        dateupdate=NOW();

SELECT LAST_INSERT_ID();

        "


        ''' <summary>
        ''' Soft-deletes a responsibility. Its responsibility_ma links are kept, but
        ''' GetResponsibilityMa joins on r.geloschen=0 and so stops returning them.
        ''' </summary>
        Public Shared ReadOnly DelResponsibility As String = "

SET @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE responsibility
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        "

        ''' <summary>
        ''' Physically removes all employee links of one responsibility. To replace a
        ''' responsibility's employee set, run this first and then insert the new list with
        ''' SetResponsibilityMa.
        ''' </summary>
        Public Shared ReadOnly DelResponsibilityMa As String = "

SET @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM responsibility_ma WHERE ResponsibilityID=@id;

        "

        ''' <summary>
        ''' Binds no parameters, because the header SET is commented out. {0} is a composite-format
        ''' placeholder that the caller fills with comma-separated value tuples in
        ''' (ResponsibilityId, MitarbeiterID) order before running. Example: (5,12),(5,17) links
        ''' employees 12 and 17 to responsibility 5. The list must hold at least one tuple, since
        ''' VALUES followed by nothing is not valid SQL. There is no ON DUPLICATE KEY clause, so the
        ''' rows are not merged with existing links.
        ''' </summary>
        Public Shared ReadOnly SetResponsibilityMa As String = "

#SET @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO responsibility_ma (ResponsibilityId,MitarbeiterID) VALUES {0};


        "

        Public Shared ReadOnly GetResponsibilityMa As String = "

#SET @FirmaId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	rm.ResponsibilityID,
	rm.MitarbeiterID  
FROM responsibility_ma rm 
JOIN responsibility r ON r.Id = rm.ResponsibilityID
WHERE r.FirmaID =@FirmaId AND r.geloschen=0;



        "


        ''' <summary>
        ''' Loads one live member group, packing its employee ids into one string with GROUP_CONCAT
        ''' and ';' as separator; for example 12;17;30 for three members. Because of the LEFT JOIN,
        ''' a group without members yields NULL in UIDs. MySQL cuts GROUP_CONCAT output at
        ''' group_concat_max_len, so a very large group returns a shortened list.
        ''' </summary>
        Public Shared ReadOnly GetMemberGroup As String = "

SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	mg.id, 
	firmaid, 
	name,
	CONVERT(GROUP_CONCAT(mgm.MitarbeiterID SEPARATOR ';'),CHAR) AS UIDs
FROM membergroups mg
LEFT JOIN membergroups_members mgm ON mg.ID=mgm.MemberGroupID 
WHERE mg.ID=@ID  AND geloschen=0 
GROUP BY mg.id
ORDER BY name;

        "

        ''' <summary>
        ''' Has the same shape as GetMemberGroup but covers all live groups of one company, one row
        ''' per group ordered by name. Each row carries its ';'-separated employee id list, or NULL
        ''' when the group is empty.
        ''' </summary>
        Public Shared ReadOnly GetMemberGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	mg.id, 
	firmaid, 
	name,
	CONVERT(GROUP_CONCAT(mgm.MitarbeiterID SEPARATOR ';'),CHAR) AS UIDs
FROM membergroups mg
LEFT JOIN membergroups_members mgm ON mg.ID=mgm.MemberGroupID 
WHERE firmaID=@FirmaID AND geloschen=0 
GROUP BY mg.id
ORDER BY name;


        "

        Public Shared ReadOnly SetMemberGroup As String = "

set @id=?;
set @FirmaID=?;
set @Name=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO membergroups (
        ID,
        firmaid,
        name,
        dateupdate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Name,
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        name=@Name,
        dateupdate=NOW();

SELECT IF(@id=0,LAST_INSERT_ID(),@id);

        "

        ''' <summary>
        ''' Soft-deletes a member group (Geloschen=2), so GetMemberGroup and GetMemberGroups skip
        ''' it; its membergroups_members rows remain.
        ''' </summary>
        Public Shared ReadOnly DelMemberGroup As String = "

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE membergroups
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        "

        ''' <summary>
        ''' Returns the raw membership rows of one group, each with its own link id, instead of the
        ''' packed UIDs string of GetMemberGroup.
        ''' </summary>
        Public Shared ReadOnly GetMemberGroup_Members As String = "

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    id, 
    MitarbeiterID 
FROM membergroups_members 
WHERE membergroupID=@ID;

        "

        ''' <summary>
        ''' Adds one employee to one group, binding the group id first and then the employee id. On
        ''' a key collision the row is rewritten with the same two values, so adding an existing
        ''' member raises no duplicate-key error and changes nothing.
        ''' </summary>
        Public Shared ReadOnly SetMemberGroup_Members As String = "

SET @ID=?;
SET @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO membergroups_members (
        MemberGroupID,
        MitarbeiterID
    ) 
    VALUES (
        @ID,
        @UID
    ) 

ON DUPLICATE KEY UPDATE 
        MemberGroupID=@ID,
        MitarbeiterID=@UID;

        "

        ''' <summary>
        ''' Removes one employee from one group, binding the group id first and then the employee
        ''' id. A pair that is not present affects no rows.
        ''' </summary>
        Public Shared ReadOnly DelMemberGroup_Member As String = "

SET @ID=?;
SET @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM membergroups_members WHERE MembergroupID=@ID AND MitarbeiterID=@UID;

        "

        ''' <summary>
        ''' Returns a company's own titles plus the rows with firmaID 0, which every company
        ''' receives. There is no Geloschen filter and no ordering.
        ''' </summary>
        Public Shared ReadOnly GetTitel As String = "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, Name FROM titel WHERE firmaID=@FirmaID OR firmaID=0;

        "

        ''' <summary>
        ''' Wrapper for sf_GetSoll_BetweenDates
        ''' </summary>
        Public Shared ReadOnly GetMA_SollSumBetweenDates As String = "

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_GetSoll_BetweenDatesV4(@MitarbeiterID,@Beginn,@Ende) as Sollzeit;

        "

        ''' <summary>
        ''' lädt die Wochensumme für einen Mitarbeiter
        ''' </summary>
        Public Shared ReadOnly GetSumWoche As String = "


SET @UserId=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_GetWeekSumV2(@UserId,@CurrentDate);

"

        ''' <summary>
        ''' Gibt den Stundenzettel des Users zurück.
        ''' </summary>
        Public Shared ReadOnly GetStundenzettel As String = "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SET @AbsenceHasLZ=0;
SELECT value INTO @AbsenceHasLZ
FROM firma_settings f
JOIN mitarbeiter m ON m.FirmaID=f.FirmaID
WHERE m.id=@MitarbeiterID AND f.`Key` LIKE 'Absence_AbsenceHasLZ'; 



DROP TEMPORARY TABLE IF EXISTS temp;
#Erstelle Datumszeilen
CREATE TEMPORARY TABLE temp ENGINE=MyISAM
SELECT    
    a.Tagesdatum,
    
    #Feiertag
    IFNULL(f.name,'') AS f_Name,
    
    #TurnusID
    t.id AS t_TurnusID,            
    #Turnuswoche__Without_Calc
    TURNUSWOCHE(t.Beginn,t.Rythmus,Tagesdatum) AS t_TurnusWoche,   
    #Turnustag 
    TURNUSTAG(Tagesdatum) AS t_Turnustag,
    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day2412,
    IFNULL(k.NAZ_3112_Ende,TIME('12:00:00')) AS Day3112
    
FROM (
    SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
    FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN mitarbeiter as m ON m.id=@MitarbeiterID
LEFT JOIN turnus as t ON t.MitarbeiterID=@MitarbeiterID AND IF(m.Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,m.Austrittsdatum)>=a.Tagesdatum
     AND t.id= (SELECT id FROM turnus 
                           WHERE mitarbeiterid=@MitarbeiterID AND Beginn<=a.Tagesdatum 
                           ORDER BY beginn DESC, id DESC LIMIT 1)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
LEFT JOIN feiertage AS f ON a.tagesdatum=f.Datum
WHERE a.Tagesdatum <= DATE(@Ende) 
ORDER BY a.tagesdatum asc; 



#Generiere Monatszettel

SELECT
#'' as KW, 
    temp.Tagesdatum,
#'' as DayFull,
    
    #Turnuszeiten
	IFNULL(
		IF(temp.f_name='',
			CASE
				WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
					#Wenn 24.
					(SELECT
					GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day2412,temp.Day2412,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
					FROM turnustag AS tmpt
					WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
					#Entfernt Nachmittage vom 24.12.
					AND TIME(tmpt.Beginn)<temp.Day2412
					LIMIT 1)
				WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
					#31.12.
					(SELECT
					GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day3112,temp.Day3112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
					FROM turnustag AS tmpt
					WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
					#Entfernt Nachmittage vom 31.12.
					AND TIME(tmpt.Beginn)<temp.Day3112
					LIMIT 1)
				ELSE       
					t.Turnuszeit
			END
			,/*ELSE*/ #Wenn Feiertag 
			''
		)
	,'') AS Turnuszeiten,
    
    #TagesSoll
    IF(temp.f_name='',
        CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
				#Wenn 24.
				(SELECT
                ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>temp.Day2412,temp.Day2412,TIME(tmpt.Ende))))/60),2)
                FROM turnustag AS tmpt
                WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
                #Entfernt Nachmittage vom 24.12.
                AND TIME(tmpt.Beginn)<temp.Day2412
                LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
				#31.12.
				(SELECT
                ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>temp.Day3112,temp.Day3112,TIME(tmpt.Ende))))/60),2)
                FROM turnustag AS tmpt
                WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
                #Entfernt Nachmittage vom 31.12.
                AND TIME(tmpt.Beginn)<temp.Day3112
                LIMIT 1)
			ELSE               
				SollArbeitszeit_SumTag
		END       
        ,/*ELSE*/
        NULL
    ) AS TagesSoll, #Ende
    
    #ISTZeiten
    IFNULL(iz.ISTZeiten,'') AS ISTZeiten,
 
    #EchtZeiten
    IFNULL(iz.EchtZeiten,'') AS EchtZeiten,
  
    #TagesIST
    ISTSumTag as TagesIST,
    
#'' AS TagesDiff,
#'' AS TagesDiffTimeSpan,
    
    #VacPerDay
    vpd.VacPerDay *-1 as VacPerDay,
    
    #Nachtdienst
    CONCAT(
	 	IF(ISNULL(nd.Datum),'','N'),
		IF(ISNULL(bd.Datum),'','G')
	 ) AS ND,

    #IF(ISNULL(ak.id),'','!') AS KorrWarn,
    SUM(ak.Wert) ManKorr,

    iz.Status,
    
    dev.Kommentar

FROM temp
#IstZeiten
LEFT JOIN (SELECT
			Beginn,
			Status,
			
			GROUP_CONCAT(
				CONCAT(
					TIME_FORMAT(TIME(istzeiten.Beginn), '%H:%i'),
					' - ',
					TIME_FORMAT(TIME(istzeiten.Ende), '%H:%i'),
					#adds {1} for all-in - will be replaced with superscript 1
					IF(taetigkeit.allin IS NULL OR taetigkeit.allin = 0,'','{1}'),
					#adds {2} for all-in - will be replaced with superscript 2
					IF(taetigkeit.bereitschaft IS NULL OR taetigkeit.bereitschaft = 0,'','{2}'),
			        #adds abwgrund desc
					IF(istgrund.id<=1,
						IF(taetigkeit.showkurz IS NULL OR taetigkeit.showkurz = 0,'',CONCAT(' [',taetigkeit.kurz,']')),
						CONCAT(' (',istgrund.Zeichen,')')
					)
				)
				ORDER BY istzeiten.Beginn SEPARATOR '\n'
			) AS ISTZeiten,
			
			GROUP_CONCAT(
				CONCAT(
					IF(DATE(istzeiten.Kommt)='1900-01-01',
						TIME_FORMAT(TIME(istzeiten.Beginn), '%H:%i'),
						TIME_FORMAT(TIME(istzeiten.Kommt), '%H:%i')
					),
					' - ',
					IF(DATE(istzeiten.Geht)='1900-01-01',
						TIME_FORMAT(TIME(istzeiten.Ende), '%H:%i'),
						TIME_FORMAT(TIME(istzeiten.Geht), '%H:%i')
					),
					#adds {1} for all-in - will be replaced with superscript 1
					IF(taetigkeit.allin IS NULL OR taetigkeit.allin = 0,'','{1}'),
					#adds {2} for all-in - will be replaced with superscript 2
					IF(taetigkeit.bereitschaft IS NULL OR taetigkeit.bereitschaft = 0,'','{2}'),
			        #adds abwgrund desc
					IF(istgrund.id<=1,
						IF(taetigkeit.showkurz IS NULL OR taetigkeit.showkurz = 0,'',CONCAT(' [',taetigkeit.kurz,']')),
						CONCAT(' (',istgrund.Zeichen,')')
					)
				)
				ORDER BY istzeiten.Kommt,istzeiten.Beginn SEPARATOR '\n'
			) AS EchtZeiten,
			
			#LAGEZUSCHLÄGE ADDIEREN
			SUM(IF(istgrund.ist_istzeit=1 AND (taetigkeit.allin IS NULL OR taetigkeit.allin = 0),istzeiten.ISTZeit + istzeiten.lz50 + istzeiten.lz75 + istzeiten.lz100,0)) AS ISTSumTag,
			istgrund.zeichen AS ig_Zeichen
		FROM istzeiten 
		JOIN istgrund ON istzeiten.grundid=istgrund.id 
		LEFT JOIN taetigkeit ON istzeiten.taetigkeitid=taetigkeit.id
		WHERE mitarbeiterID=@mitarbeiterid AND DATE(Beginn) BETWEEN DATE(@Beginn) AND DATE(@Ende)
		GROUP BY DATE(istzeiten.Beginn)
	) AS iz ON DATE(iz.beginn)=temp.tagesdatum
#VacPerDay - Spalte
LEFT JOIN (SELECT
			DATE(Beginn) AS Beginn,
			#Lagezuschläge rechnen switch:
			IF(@AbsenceHasLZ=1,
				SUM(istzeiten.ISTZeit + istzeiten.lz50 + istzeiten.lz75 + istzeiten.lz100),
				SUM(istzeiten.ISTZeit)
			) AS VacPerDay
			
		FROM istzeiten
		WHERE istzeiten.mitarbeiterid=@MitarbeiterID AND DATE(istzeiten.Beginn) BETWEEN DATE(@Beginn) AND DATE(@Ende) AND istzeiten.GrundID=6
		GROUP BY DATE(istzeiten.Beginn)
	) AS vpd ON vpd.Beginn=temp.tagesdatum
#Turnus
LEFT JOIN (SELECT
			t2.*,
			GROUP_CONCAT(CONCAT(TIME_FORMAT(t2.Beginn, '%H:%i'),' - ',TIME_FORMAT(t2.Ende, '%H:%i')) ORDER BY t2.Beginn SEPARATOR '\n') AS Turnuszeit
		FROM turnus as t1
		JOIN turnustag AS t2 on t1.id=t2.turnusid
		WHERE t1.mitarbeiterid=@mitarbeiterid
		GROUP BY t2.turnusid, t2.turnuswoche,t2.tag
	) AS t ON t.tag=temp.t_turnustag AND t.turnuswoche=temp.t_turnuswoche AND t.turnusid=temp.t_turnusid
#NDTage
LEFT JOIN (SELECT
			Datum
		FROM nachtdienst_dienste
		WHERE MitarbeiterID=@MitarbeiterID AND Datum BETWEEN @Beginn AND @Ende
	) AS nd ON nd.Datum=temp.Tagesdatum
#NDTaxGr
LEFT JOIN (SELECT
			Datum
		FROM nachtdienst_taxgr_ma
		WHERE MitarbeiterID=@MitarbeiterID AND Datum BETWEEN @Beginn AND @Ende AND geloschen=0
		GROUP BY Datum
	) AS bd ON bd.Datum=temp.Tagesdatum
LEFT JOIN abwkonten ak ON ak.MitarbeiterID=@MitarbeiterID AND ak.Tagesdatum=temp.Tagesdatum AND AbwKommentarID=100 /*man. Korr#*/ AND ak.geloschen=0
LEFT JOIN (SELECT 
			DATE(Beginn) Tagesdatum,
			Kommentar 
		FROM sollzeiten_ohneturnus
		WHERE mitarbeiterid=@mitarbeiterid AND status IN (3,10) AND geloschen=0
		GROUP BY DATE(Beginn)
	) dev ON dev.Tagesdatum = temp.Tagesdatum 
GROUP BY temp.tagesdatum

;




        "

        Public Shared ReadOnly GetStundenzettel_KontoBlock As String = "


SET @MitarbeiterID=?;
SET @WBeginn=?;
SET @WEnde=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#Settings
#Abwesenheitskonten ans Urlaubsjahr koppeln
SET @Kontenreset=1;
SET @FirmaId=0;
SELECT
	fs.value, m.firmaid INTO @Kontenreset, @FirmaId FROM mitarbeiter m
JOIN firma_settings fs ON fs.firmaid=m.firmaid
WHERE m.id=@MitarbeiterID AND fs.Key='Absence\\Kontenreset';

CALL sp_LoadAnnualVacation_TimeWindow_V2(@MitarbeiterID,@WBeginn);


/*SET KontenResetDate*/
SELECT
	CASE @Kontenreset 
		#WHEN 1 THEN DATE('1900-01-01')
		WHEN 2 THEN @Beginn_UJ
		WHEN 3 THEN DATE(CONCAT(YEAR(@WEnde),'-01-01')) #Muss Ende sein, sonst gibts beim Jahreswechseln ein Problem!
		WHEN 4 THEN 
			IF(
				ADDDATE(@Eintritt, INTERVAL YEAR(@WEnde)-YEAR(@Eintritt) YEAR) > @WBeginn,
				ADDDATE(@Eintritt, INTERVAL YEAR(@WEnde)-YEAR(@Eintritt)-1 YEAR),
				ADDDATE(@Eintritt, INTERVAL YEAR(@WEnde)-YEAR(@Eintritt) YEAR)
			)
		ELSE DATE('1900-01-01') #WENN 1 oder nicht gesetzt
	END
	INTO @KontenResetDate;


##############################
#DEBUG
#SELECT @Kontenreset,@KontenResetDate,@WEnde,@Beginn_UJ,@Eintritt,ADDDATE(@Eintritt, INTERVAL YEAR(@WEnde)-YEAR(@Eintritt) YEAR);
##############################


SELECT
	id,
	Konto,
	Uebertrag,
	IFNULL((Uebertrag-Saldo),0)*-1 AS IST,
	Saldo,
	IFNULL(ROUND(Buchungen,2),0) AS Buchungen
FROM (
	SELECT
		ig.id AS ID,
		 
		IF(
			ig.id<>6,
			ig.Name,
			CONCAT(ig.Name,DATE_FORMAT(@Beginn_UJ, ' (%d.%m.)'))
		) AS Konto,
		
		IFNULL(sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,ig.id,
			IF(
				ig.id=3 OR ig.id=6,
				DATE('1900-01-01'),
				@KontenResetDate
			), 
			ADDDATE(@WBeginn, INTERVAL -1 DAY))
		,0) AS Uebertrag,
		
		IFNULL(sf_GetAbwGrundSaldo_ByID_V9(@MitarbeiterID,ig.id,
			IF(
				ig.id=3 OR ig.id=6,
				DATE('1900-01-01'),
				@KontenResetDate
			),
			CONCAT(DATE(@WEnde),' 23:59:59'))
		,0) AS Saldo
	FROM istgrund AS ig 
	LEFT JOIN istgrund_firma AS igf ON igf.GrundId = ig.Id AND igf.FirmaId = @FirmaId
	WHERE ig.NichtInDropDown=0 AND ig.visible=1 AND IFNULL(igf.Visible,1)=1
) AS temp
LEFT JOIN (
	SELECT GrundID,SUM(Wert) AS Buchungen FROM abwkonten
	WHERE MitarbeiterID=@MitarbeiterID
		 AND Tagesdatum BETWEEN @WBeginn AND @WEnde
		 AND Geloschen=0
	GROUP BY GrundID
) AS tempkonten ON tempkonten.GrundID=temp.id
WHERE (Uebertrag<>0 
	OR (Uebertrag-Saldo)<>0 
	OR Saldo<>0
	OR IFNULL(ROUND(Buchungen,2),0)<>0
    OR id in (3,6) #URL UND ZA IMMER ANZEIGEN
)
ORDER BY Konto;



        "

        ''' <summary>
        ''' Lists the non-deleted abwkonten postings of one employee between two dates, ordered by
        ''' day, with the istgrund name as account label and the manual comment. Summed per GrundID
        ''' over the same dates, these rows give the Buchungen column of
        ''' GetStundenzettel_KontoBlock.
        ''' </summary>
        Public Shared ReadOnly GetMA_Buchungen As String = "

SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
	ak.Tagesdatum Datum,
	ig.Name Konto,
	ak.ManKommentar Kommentar,
	ak.Wert
FROM abwkonten ak
JOIN istgrund ig ON ak.GrundID=ig.ID
WHERE MitarbeiterID=@MitarbeiterID
  AND ak.Tagesdatum BETWEEN @Beginn AND @Ende
  AND Geloschen=0
ORDER BY ak.Tagesdatum;



        "


        ''' <summary>
        ''' Returns the log_user id for a name, creating the row when needed. On a key collision the
        ''' update branch sets id=LAST_INSERT_ID(id), so the final SELECT returns the existing id
        ''' instead of a new one. That reuse depends on a unique key the name can collide on;
        ''' without one, each call adds a row.
        ''' </summary>
        Public Shared ReadOnly GetLogUserId As String = "

set @Name=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO log_user (
        name
    ) 
    VALUES (
        @Name
    ) 

ON DUPLICATE KEY UPDATE 
    id=LAST_INSERT_ID(id),
    name=@Name;

SELECT LAST_INSERT_ID();

        "


    End Class

End Namespace
