/*
 * Holds MySQL command texts for employee records and the lookup tables they reference, for another
 * part of the program to execute. The tables covered are activities, functions, departments,
 * titles and member groups, plus fingerprints, pictures and timesheet reports. Each text begins
 * with SET statements whose ? placeholders take values by position, so arguments must be supplied
 * in the order of those SET lines. The rest of the text reads the resulting session variables.
 * Most deletes set a Geloschen/geloschen flag to 2 instead of removing rows, and most list queries
 * show only rows with the flag at 0.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Every member is a static readonly string, so nothing here holds state; the session variables
    /// a text sets live on the database connection that runs it. In MySQL a # starts a line
    /// comment, so the ###&lt;odbc_header_end&gt; marker line executes as nothing. Several texts
    /// contain more than one statement, so the executing connection must accept multi-statement
    /// batches.
    /// </summary>
    public static class Mitarbeiter
    {
        public static readonly string GetFingerprints = @"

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

        ";


        /// <summary>
        /// Upserts one fingerprint, taking six positional values. A row that collides with a unique
        /// key on mitarbeiter_fp is overwritten and has its Geloschen reset to 0. Run after
        /// SetFingerprintsEditFlag, only fingers written again become visible to GetFingerprints;
        /// the others stay at 2.
        /// </summary>
        public static readonly string SetFingerprints = @"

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

        ";


        public static readonly string SetFingerprintsEditFlag = @"

SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter_fp 
   SET
    Geloschen=2
WHERE MitarbeiterID=@UserID 
  AND Geloschen=0;
      

        ";


        public static readonly string GetUsernameInUse = @"

set @FirmaID=?;
set @MitarbeiterID=?;
set @Benutzername=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT count(*) as Name FROM mitarbeiter WHERE Benutzername=@Benutzername AND id<>@MitarbeiterID  AND geloschen<2/*AND firmaID=@FirmaID*/;

        ";


        /// <summary>
        /// Returns the employee's default activity ID. If the stored TaetigkeitID is NULL or 0, it
        /// falls back to the lowest taetigkeit ID of the same company; for example, with activity
        /// IDs 7 and 12 it returns 7. MIN without GROUP BY always yields a row, so an unknown
        /// employee or a company without activities gives NULL, which the outer IFNULL turns into
        /// 0.
        /// </summary>
        public static readonly string GetStdTaetigkeitID = @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT IFNULL(
  (SELECT
      IF(ISNULL(m.TaetigkeitID) OR m.TaetigkeitID=0,
      /*THEN*/MIN(t.ID),
      /*ELSE*/m.TaetigkeitID
      ) AS TaetigkeitID
  FROM Mitarbeiter AS m 
  JOIN taetigkeit AS t ON m.firmaid=t.firmaid
  WHERE m.id=@MitarbeiterID LIMIT 1)
,0);

        ";


        public static readonly string GetMemberListDialog = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    m.ID,
    m.Nachname, 
    m.Vorname,
    IFNULL(f.id,0) as FunktionID,
    IFNULL(f.name,'') as FunktionName,
    fa.id AS FirmaID,
    fa.Name AS FirmaName
FROM mitarbeiter as m 
LEFT JOIN firma as fa ON fa.id=m.firmaid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
WHERE m.firmaID=@FirmaID
AND m.geloschen=0
;

        ";


        public static readonly string GetMemberList = @"

SET @FirmaID=?;
SET @IsArchive=?;
SET @WithImages=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	m.ID,
	m.FirmaID,
	m.farbe as intFarbe, 
	'' as Farbe, 
	IFNULL(ti.Name,'') as Titel,
	m.Nachname, 
	m.Vorname,
	IFNULL(f.farbe,0) as FarbeFunktion,
	IFNULL(f.id,0) as FunktionID,
	IFNULL(f.name,'') as Funktion,
	IFNULL(a.id,0) as AbteilungID,
	IFNULL(a.name,'') as Abteilung,
	IFNULL(t.name,'') as 'Std. Tätigkeit',  
	m.LastLoginDate as 'Letzter Login',
	m.IsLockedOut as 'Login gesperrt', 
	
	#IMAGE
	IFNULL(mi.Image,0),
	m.EintrittsDatum,
	m.AustrittsDatum

FROM mitarbeiter as m 
LEFT JOIN mitarbeiter_image AS mi ON m.id=mi.MitarbeiterID AND @WithImages=1
LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
LEFT JOIN abteilung a ON a.id=m.abteilungid
LEFT JOIN titel ti ON ti.Id=m.TitelID 
WHERE m.firmaID=@FirmaID
  AND m.geloschen=@IsArchive
;

        ";


        public static readonly string GetMemberList_CompGroupTasks = @"

SET @FGID=?;
SET @FirmaID=?;
SET @Startdate=?;
SET @Enddate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

 SELECT
    m.ID,
    m.FirmaID,
    m.farbe as intFarbe, 
    '' as Farbe, 
    IFNULL(ti.Name,'') as Titel,
    m.Nachname, 
    m.Vorname,
    IFNULL(f.farbe,0) as FarbeFunktion,
    IFNULL(f.id,0) as FunktionID,
    IFNULL(f.name,'') as Funktion,
    IFNULL(a.id,0) as AbteilungID,
    IFNULL(a.name,'') as Abteilung,
    IFNULL(t.name,'') as 'Std. Tätigkeit',  
    m.LastLoginDate as 'Letzter Login',
    m.IsLockedOut as 'Login gesperrt',

    #IMAGE
    IFNULL(mi.Image,0),
	m.EintrittsDatum,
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
	LEFT JOIN sz_Deviation_rep EV ON EV.mitarbeiterID=m2.ID AND EV.geloschen=0
	LEFT JOIN sz_Deviation_rep_meta EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
	LEFT JOIN sz_Deviation_rep_Lines EL ON EV.id=EL.sz_Deviation_repid 
	LEFT JOIN taetigkeit t3 ON EL.taetigkeitID=t3.id 
	  WHERE f.FirmengruppeID=@FGID AND m2.firmaid<>@firmaid 
	    AND (t2.firmaid=@firmaid OR t3.FirmaID=@firmaid)
      AND m2.geloschen=0
    GROUP BY m2.id
) AS m
LEFT JOIN mitarbeiter_image AS mi ON m.id=mi.MitarbeiterID
LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
LEFT JOIN funktion as f ON f.id=m.funktionid 
LEFT JOIN abteilung a ON a.id=m.abteilungid
LEFT JOIN titel ti ON ti.Id=m.TitelID 
;

        ";


        public static readonly string GetMemberList_FG = @"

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
    IFNULL(t.name,'') as 'Std. Tätigkeit', 
    m.LastLoginDate as 'Letzter Login',
    m.IsLockedOut as 'Login gesperrt' 

    FROM mitarbeiter as m 
    LEFT JOIN taetigkeit as t ON t.id=m.taetigkeitid 
    LEFT JOIN funktion as f ON f.id=m.funktionid
    JOIN firma as fi ON fi.id=m.firmaid
    WHERE fi.FirmenGruppeID=@FGID  AND m.geloschen=0;

        ";


        public static readonly string GetMemberList_FG_Vac = @"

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
    fu.ID AS FunktionID,
    fu.Name AS Funktion
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid
LEFT JOIN funktion AS fu ON m.funktionid=fu.id
WHERE fg.id=@fgid AND m.geloschen=0
ORDER BY IF(@f_ID=f.ID,1,2),fg.id, f.id, m.nachname; 

            ";


        /// <summary>
        /// Loads a single employee row for editing, including the vacation settings, the
        /// alternative start fields and the picture. The picture is 0 when no mitarbeiter_image row
        /// exists.
        /// </summary>
        public static readonly string GetMember = @"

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

    #IMAGE
    IFNULL(mi.Image,0)

FROM mitarbeiter
LEFT JOIN mitarbeiter_image AS mi ON mitarbeiter.id=mi.MitarbeiterID
WHERE ID=@MitarbeiterID;

        ";


        public static readonly string GetMemberByFunction_Count = @"

SET @FunktionID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM mitarbeiter
WHERE geloschen <2 AND FunktionID=@FunktionID;

        ";


        public static readonly string SetMember = @"

set @ID=?;
set @ExterneMAID=?;
set @AnredeID=?;
set @TitelID=?;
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


###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mitarbeiter (
        ID,
        ExterneMAID,
        anredeid,
        titelid,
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
    
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @ExterneMAID,
        @AnredeID,
        @TitelID,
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

        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        ExterneMAID=@ExterneMAID,
        anredeid=@AnredeID,
        titelid=@TitelID,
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

        dateupdate=NOW();

SET @MaID = IF(@ID>0,@ID,LAST_INSERT_ID());

SELECT CONVERT(@MaID,UNSIGNED);

        ";


        public static readonly string SetMemberPic = @"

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


        ";


        public static readonly string CloneMember = @"

SET @ID=?;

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
				
	DateUpdate,				
	DateCreate				
)
SELECT 
	CONCAT(Nachname,'<Kopie>'),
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
				
	NOW() DateUpdate,				
	NOW() DateCreate				
FROM mitarbeiter
WHERE id=@ID;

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

        ";


        /// <summary>
        /// Soft-deletes the employee by setting geloschen to 2. After this the row drops out of
        /// lists filtered on 0, and out of GetUsernameInUse and GetMemberByFunction_Count, which
        /// keep only values below 2.
        /// </summary>
        public static readonly string DelMember = @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    geloschen=2,
    DateUpdate=now()
WHERE id=@mitarbeiterid;

        ";


        public static readonly string DelMemberPic = @"

set @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM mitarbeiter_image
WHERE mitarbeiterid=@UID;

        ";


        public static readonly string ArchiveMember = @"

set @MitarbeiterID=?;
set @IsArchive=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    geloschen=@IsArchive,
    DateUpdate=now()
WHERE id=@mitarbeiterid;

        ";


        /// <summary>
        /// Toggles the lock flag: MOD(islockedout+1,2) turns 0 into 1 and 1 into 0. MySQL applies
        /// single-table UPDATE assignments left to right, so the IF already sees the new value.
        /// Unlocking (1 to 0) resets FailedPasswordAttemptCount to 0, while locking (0 to 1) keeps
        /// the count.
        /// </summary>
        public static readonly string SetMitarbeiter_IsLocked = @"

set @mitarbeiterid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    islockedout=MOD(islockedout+1,2),
    FailedPasswordAttemptCount=IF(islockedout=1,FailedPasswordAttemptCount,0),
    DateUpdate=now()
WHERE id=@mitarbeiterid;


        ";


        /// <summary>
        /// Reads the passwort column of one employee exactly as stored; SetPasswort and SetMember
        /// write the same column.
        /// </summary>
        public static readonly string GetPasswort = @"

set @mitarbeiterid=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    passwort
FROM mitarbeiter

WHERE id=@mitarbeiterid;


        ";


        /// <summary>
        /// Replaces only the stored password and the update timestamp of the employee, leaving lock
        /// state and failed-attempt counter as they are.
        /// </summary>
        public static readonly string SetPasswort = @"

set @mitarbeiterid=?;
set @Passwort=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter
SET
    Passwort=@Passwort,
    DateUpdate=now()

WHERE id=@mitarbeiterid;


        ";


        /// <summary>
        /// Returns the date from which the employee's vacation year is counted: URL_NeuerAnspruch
        /// when URL_IsNeuerAnspruch is 1, otherwise the entry date. DATE() drops any time part.
        /// </summary>
        public static readonly string GetVacYearStart = @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	DATE(IF(URL_IsNeuerAnspruch=1,
			URL_NeuerAnspruch,
			Eintrittsdatum
		)) URL_Start
FROM mitarbeiter
WHERE ID=@MitarbeiterID; 


        ";


        /// <summary>
        /// Upserts an activity from 11 positional values. On a duplicate key firmaid is not
        /// updated, so an existing activity stays with its company.
        /// </summary>
        public static readonly string SetTaetigkeiten = @"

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

        ";


        /// <summary>
        /// Soft-deletes an activity by setting Geloschen to 2, which hides it from GetTaetigkeiten
        /// and GetTaetigkeiten_CompanyGroup.
        /// </summary>
        public static readonly string DelTaetigkeit = @"

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE taetigkeit
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        ";


        /// <summary>
        /// Lists the active activities of one company, ordered by name.
        /// </summary>
        public static readonly string GetTaetigkeiten = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name, kurz,showkurz, minanz, farbe,forcecolor, visible,Bereitschaft, allin FROM taetigkeit WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        ";


        /// <summary>
        /// Lists active activities of every company in the group whose company is not locked. Each
        /// name gets the company's Short value in parentheses so equal names from different
        /// companies can be told apart. Rows are sorted by company, then name.
        /// </summary>
        public static readonly string GetTaetigkeiten_CompanyGroup = @"

set @FirmenGruppeID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    t.id,
    t.firmaid, 
    CONCAT(t.Name,' (',CONVERT(firma.Short,CHAR),')') AS Name,
    t.kurz,
    t.showkurz,
    t.minanz, 
    t.farbe, 
    t.forcecolor,
    t.visible,
    t.Bereitschaft,
    t.allin 
FROM taetigkeit t
JOIN firma ON t.firmaid=firma.id
WHERE firma.firmengruppeID=@FirmenGruppeID AND t.geloschen=0 AND firma.Islockedout=0
ORDER BY t.firmaid,t.name;


        ";


        /// <summary>
        /// Lists active functions of one company with their company ID, ordered by name.
        /// </summary>
        public static readonly string GetFunktionen = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name, minanz, farbe FROM funktion WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        ";


        /// <summary>
        /// Upserts a function from five positional values; like the other lookup upserts, an update
        /// leaves firmaid and datecreate unchanged.
        /// </summary>
        public static readonly string SetFunktionen = @"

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

        ";


        /// <summary>
        /// Soft-deletes a function by setting Geloschen to 2. Employees keep their funktionid;
        /// GetMemberByFunction_Count shows how many still reference it.
        /// </summary>
        public static readonly string DelFunktion = @"

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE funktion
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        ";


        /// <summary>
        /// Same filter and order as GetFunktionen, but without the firmaid column.
        /// </summary>
        public static readonly string GetFunktionenList = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, Name, MinAnz,Farbe  FROM funktion WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        ";


        /// <summary>
        /// Lists active departments of one company, ordered by name.
        /// </summary>
        public static readonly string GetAbteilungen = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT id, firmaid, name,  farbe FROM abteilung WHERE firmaID=@FirmaID AND geloschen=0 ORDER BY name;

        ";


        /// <summary>
        /// Upserts a department; a new row gets both timestamps, and an existing one gets a new
        /// name, color and dateupdate.
        /// </summary>
        public static readonly string SetAbteilung = @"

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

        ";


        /// <summary>
        /// Soft-deletes a department by setting Geloschen to 2; employees referencing it are left
        /// unchanged.
        /// </summary>
        public static readonly string DelAbteilung = @"

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE abteilung
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        ";


        /// <summary>
        /// Returns one member group with its member IDs joined by semicolons. For members 4 and 9,
        /// UIDs is "4;9" in no guaranteed order. CONVERT to CHAR makes UIDs text rather than
        /// binary. Because of the LEFT JOIN, a group without members still returns a row, with UIDs
        /// NULL.
        /// </summary>
        public static readonly string GetMemberGroup = @"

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

        ";


        /// <summary>
        /// Same shape as GetMemberGroup, but returns every active group of a company, one row per
        /// group.
        /// </summary>
        public static readonly string GetMemberGroups = @"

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


        ";


        public static readonly string SetMemberGroup = @"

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

        ";


        /// <summary>
        /// Soft-deletes a member group by setting Geloschen to 2; its rows in membergroups_members
        /// are not removed.
        /// </summary>
        public static readonly string DelMemberGroup = @"

set @id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE membergroups
SET
    Geloschen=2,
    DateUpdate=now()
WHERE id=@id;

        ";


        /// <summary>
        /// Returns the membership rows of one group, one row per employee, with the row ID used by
        /// membergroups_members.
        /// </summary>
        public static readonly string GetMemberGroup_Members = @"

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    id, 
    MitarbeiterID 
FROM membergroups_members 
WHERE membergroupID=@ID;

        ";


        public static readonly string SetMemberGroup_Members = @"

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

        ";


        /// <summary>
        /// Physically removes one employee from one group; the group itself and the employee's
        /// other memberships remain.
        /// </summary>
        public static readonly string DelMemberGroup_Member = @"

SET @ID=?;
SET @UID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM membergroups_members WHERE MembergroupID=@ID AND MitarbeiterID=@UID;

        ";


        /// <summary>
        /// Returns the titles of the company together with those stored under firmaID 0, which are
        /// offered to every company.
        /// </summary>
        public static readonly string GetTitel = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, Name FROM titel WHERE firmaID=@FirmaID OR firmaID=0;

        ";


        public static readonly string GetMA_SollSumBetweenDates = @"

set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_GetSoll_BetweenDatesV3(@MitarbeiterID,@Beginn,@Ende) as Sollzeit;

        ";


        public static readonly string GetStundenzettel = @"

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
    (MOD(FLOOR((DATEDIFF(Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1) AS t_TurnusWoche,   
    #Turnustag 
    MOD(DAYOFWEEK(Tagesdatum) +5,7)+1 AS t_Turnustag,

    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day243112
    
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
            IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
                #Wenn 24. oder 31.12.
                (SELECT
                        GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day243112,temp.Day243112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR '\n')
                FROM turnustag AS tmpt
                WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
                #Entfernt Nachmittage vom 24. und 31.12.
                AND TIME(tmpt.Beginn)<temp.Day243112
                LIMIT 1)
                ,/*ELSE*/
                #Wenn NICHT 24. oder 31.12.
                t.Turnuszeit
            ) 
            ,/*ELSE*/ #Wenn Feiertag 
            ''
        )
    ,'') AS Turnuszeiten,
    
    #TagesSoll
    IF(temp.f_name='',          
        IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
            #Wenn 24. oder 31.12.
            (SELECT
                ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>temp.Day243112,temp.Day243112,TIME(tmpt.Ende))))/60),2)
            FROM turnustag AS tmpt
            WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
            #Entfernt Nachmittage vom 24. und 31.12.
            AND TIME(tmpt.Beginn)<temp.Day243112
            LIMIT 1)
            ,/*ELSE*/
            #Wenn NICHT 24. oder 31.12.
            SollArbeitszeit_SumTag
        )           
        ,/*ELSE*/
        NULL
    ) AS TagesSoll, #Ende
    
    #ISTZeiten
    IFNULL(iz.ISTZeiten,'') AS ISTZeiten,
    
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

    IF(ISNULL(ak.id),'','!') AS KorrWarn,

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
LEFT JOIN abwkonten ak ON ak.MitarbeiterID=@MitarbeiterID AND ak.Tagesdatum=temp.Tagesdatum AND AbwKommentarID=100 /*man. Korr#*/
LEFT JOIN (SELECT 
			DATE(Beginn) Tagesdatum,
			Kommentar 
		FROM sollzeiten_ohneturnus
		WHERE mitarbeiterid=@mitarbeiterid AND status IN (3,10)
		GROUP BY DATE(Beginn)
	) dev ON dev.Tagesdatum = temp.Tagesdatum 
GROUP BY temp.tagesdatum

;




        ";


        public static readonly string GetStundenzettel_KontoBlock = @"


SET @MitarbeiterID=?;
SET @WBeginn=?;
SET @WEnde=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#Settings
	#Abwesenheitskonten ans Urlaubsjahr koppeln
	SET @Kontenreset=1;
	SELECT fs.value INTO @Kontenreset FROM mitarbeiter m
	JOIN firma_settings fs ON fs.firmaid=m.firmaid
	WHERE m.id=@MitarbeiterID AND fs.Key='Absence\\Kontenreset';

CALL sp_LoadAnnualVacation_TimeWindow_V2(@MitarbeiterID,@WBeginn);
#GetVacYearStart
SET @GetVacYearStart='';
SELECT 
	DATE_FORMAT(IF(URL_IsNeuerAnspruch=1,
					URL_NeuerAnspruch,
					Eintrittsdatum
	),' (%d.%m.)') INTO @GetVacYearStart
FROM mitarbeiter
WHERE ID=@MitarbeiterID; 


SELECT
	id,
	Konto,
	Uebertrag,
	IFNULL((Uebertrag-Saldo),0)*-1 AS IST,
	Saldo,
	IFNULL(ROUND(Buchungen,2),0) AS Buchungen
FROM (SELECT
		ig.id AS ID, 
		IF(ig.id<>6,
		ig.Name,
		CONCAT(ig.Name,@GetVacYearStart)
		) AS Konto,
		IFNULL(sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,ig.id,
			IF(ig.id=3 OR ig.id=6,DATE('1900-01-01'),
				CASE @Kontenreset 
					WHEN 1 THEN DATE('1900-01-01')
					WHEN 2 THEN @Beginn_UJ
					WHEN 3 THEN DATE(CONCAT(YEAR(@Monat),'-01-01')) END),
			@WBeginn)
		,0) AS Uebertrag,
		IFNULL(sf_GetAbwGrundSaldo_ByID_V8(@MitarbeiterID,ig.id,
			IF(ig.id=3 OR ig.id=6,DATE('1900-01-01'),
				CASE @Kontenreset 
					WHEN 1 THEN DATE('1900-01-01')
					WHEN 2 THEN @Beginn_UJ
					WHEN 3 THEN DATE(CONCAT(YEAR(@Monat),'-01-01')) END),
			CONCAT(@WEnde,' 23:59:59'))
		,0) AS Saldo
	FROM istgrund AS ig WHERE ig.NichtInDropDown=0 AND ig.visible=1
) AS temp
LEFT JOIN (SELECT GrundID,SUM(Wert) AS Buchungen FROM abwkonten
	WHERE MitarbeiterID=@MitarbeiterID
		 AND Tagesdatum BETWEEN DATE_ADD(@WBeginn,INTERVAL 1 DAY) AND @WEnde
		 AND Geloschen=0
	GROUP BY GrundID
	) AS tempkonten ON tempkonten.GrundID=temp.id
WHERE (Uebertrag<>0 
	OR (Uebertrag-Saldo)<>0 
	OR Saldo<>0
	OR IFNULL(ROUND(Buchungen,2),0)<>0)
ORDER BY Konto;






        ";


        public static readonly string GetMA_Buchungen = @"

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
JOIN ISTGrund ig ON ak.GrundID=ig.ID
WHERE MitarbeiterID=@MitarbeiterID
  AND ak.Tagesdatum BETWEEN @Beginn AND @Ende
  AND Geloschen=0
ORDER BY ak.Tagesdatum;



        ";
    }
}
