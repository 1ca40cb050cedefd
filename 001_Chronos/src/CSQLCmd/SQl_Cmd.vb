' Holds SQL command texts as shared read-only strings, grouped by topic: rule items per company,
' login and lockout, and internal mail with its receivers and folders. Each text opens with a
' header of "SET @name=?;" lines that copy positional parameters into MySQL user variables, then
' the "###<odbc_header_end>" marker line, and the body after it reads only those @variables. The
' positional values therefore have to be supplied in exactly the order of the SET lines. Several
' texts run more than one statement, such as an UPDATE before a SELECT, and their rows come from
' the final SELECT.
Namespace CSQLCmd
''' <summary>
''' Reads, upserts and soft-deletes rows of the kvitems table.
''' </summary>
Friend Class KV
#Region "KV"
    ''' <summary>
    ''' Returns the company's own rows plus the shared rows stored under FirmaID 0, skipping any row
    ''' whose geloschen is not 0, ordered by id. Shared rows come back with ReadOnly=1 and the
    ''' company's own rows with 0. TIME_FORMAT turns each time column into "HH:MM" text, so 07:30:00
    ''' arrives as the string '07:30'. Those columns have no alias, so their result names are the
    ''' TIME_FORMAT expressions themselves.
    ''' </summary>
    Public Shared ReadOnly GetKVitems As String = "



SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    k.Id,
    k.FirmaID,
    Bezeichnung,
    KVType,
    TIME_FORMAT(NAZ_Beginn,'%H:%i'),
    TIME_FORMAT(NAZ_Ende,'%H:%i'),
    TIME_FORMAT(NAZ_SA_Beginn,'%H:%i'),
    TIME_FORMAT(NAZ_SA_Ende,'%H:%i'),
    TIME_FORMAT(NAZ_2412_Ende,'%H:%i'),
    TIME_FORMAT(NAZ_3112_Ende,'%H:%i'),
    NAZ_d,
    NAZ_w,

    DrUnit,
    DrInMonths,
    DrInWeeks,
    maxNAZ_d_DR,
    maxNAZ_w_DR,
    maxUebertragPos_DR,
    maxUebertragNeg_DR,
    HAZ_d,
    HAZ_w,
    MaxHAZab_d_DR,
    MaxHAZab_w_DR,
    HAZab_w,

    minPause_1hWV,

    UeZ,
    UeZ_20bis6_SoFT,

    TIME_FORMAT(LZ_VM_Beginn,'%H:%i'),
    TIME_FORMAT(LZ_VM_Ende,'%H:%i'),
    LZ_VM,
    TIME_FORMAT(LZ_NM_Beginn,'%H:%i'),
    TIME_FORMAT(LZ_NM_Ende,'%H:%i'),
    LZ_NM,
    LZ_20bis6_SoFT,
    LZ_8Dec,
    TIME_FORMAT(LZ_Sa_NM_Beginn,'%H:%i'),
    TIME_FORMAT(LZ_Sa_NM_Ende,'%H:%i'),
    LZ_Sa_NM,
    
    LZ_Sa_beforeChristmas,
    IF(k.FirmaID=0,1,0) AS ReadOnly,
    k.DateUpdate
FROM kvitems k
WHERE (k.FirmaID=@FirmaID OR k.FirmaID=0) AND geloschen=0
ORDER BY id
;


        "
    Public Shared ReadOnly SetKVitem As String = "


SET @Id=?;
SET @FirmaID=?;
SET @Bezeichnung=?;
SET @KVType=?;
SET @NAZ_Beginn=?;
SET @NAZ_Ende=?;
SET @NAZ_SA_Beginn=?;
SET @NAZ_SA_Ende=?;
SET @NAZ_2412_Ende=?;
SET @NAZ_3112_Ende=?;
SET @NAZ_d=?;
SET @NAZ_w=?;
SET @DrUnit=?;
SET @DrInMonths=?;
SET @DrInWeeks=?;
SET @maxNAZ_d_DR=?;
SET @maxNAZ_w_DR=?;
SET @maxUebertragPos_DR=?;
SET @maxUebertragNeg_DR=?;
SET @HAZ_d=?;
SET @HAZ_w=?;
SET @MaxHAZab_d_DR=?;
SET @MaxHAZab_w_DR=?;
SET @HAZab_w=?;

SET @minPause_1hWV=?;

SET @UeZ=?;
SET @UeZ_20bis6_SoFT=?;

SET @LZ_VM_Beginn=?;
SET @LZ_VM_Ende=?;
SET @LZ_VM=?;
SET @LZ_NM_Beginn=?;
SET @LZ_NM_Ende=?;
SET @LZ_NM=?;
SET @LZ_20bis6_SoFT=?;
SET @LZ_8Dec=?;
SET @LZ_Sa_NM_Beginn=?;
SET @LZ_Sa_NM_Ende=?;
SET @LZ_Sa_NM=?;
    
SET @LZ_Sa_beforeChristmas=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO kvitems (
    Id,
    FirmaID,
    Bezeichnung,
    KVType,
    NAZ_Beginn,
    NAZ_Ende,
    NAZ_SA_Beginn,
    NAZ_SA_Ende,
    NAZ_2412_Ende,
    NAZ_3112_Ende,
    NAZ_d,
    NAZ_w,

    DrUnit,
    DrInMonths,
    DrInWeeks,
    maxNAZ_d_DR,
    maxNAZ_w_DR,
    maxUebertragPos_DR,
    maxUebertragNeg_DR,
    HAZ_d,
    HAZ_w,
    MaxHAZab_d_DR,
    MaxHAZab_w_DR,
    HAZab_w,

    minPause_1hWV,

    UeZ,
    UeZ_20bis6_SoFT,

    LZ_VM_Beginn,
    LZ_VM_Ende,
    LZ_VM,
    LZ_NM_Beginn,
    LZ_NM_Ende,
    LZ_NM,
    LZ_20bis6_SoFT,
    LZ_8Dec,
    LZ_Sa_NM_Beginn,
    LZ_Sa_NM_Ende,
    LZ_Sa_NM,
    
    LZ_Sa_beforeChristmas,
    DateUpdate

) 
VALUES (
    @Id,
    @FirmaID,
    @Bezeichnung,
    @KVType,
    @NAZ_Beginn,
    @NAZ_Ende,
    @NAZ_SA_Beginn,
    @NAZ_SA_Ende,
    @NAZ_2412_Ende,
    @NAZ_3112_Ende,
    @NAZ_d,
    @NAZ_w,

    @DrUnit,
    @DrInMonths,
    @DrInWeeks,
    @maxNAZ_d_DR,
    @maxNAZ_w_DR,
    @maxUebertragPos_DR,
    @maxUebertragNeg_DR,
    @HAZ_d,
    @HAZ_w,
    @MaxHAZab_d_DR,
    @MaxHAZab_w_DR,
    @HAZab_w,

    @minPause_1hWV,

    @UeZ,
    @UeZ_20bis6_SoFT,

    @LZ_VM_Beginn,
    @LZ_VM_Ende,
    @LZ_VM,
    @LZ_NM_Beginn,
    @LZ_NM_Ende,
    @LZ_NM,
    @LZ_20bis6_SoFT,
    @LZ_8Dec,
    @LZ_Sa_NM_Beginn,
    @LZ_Sa_NM_Ende,
    @LZ_Sa_NM,
    
    @LZ_Sa_beforeChristmas,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FirmaID,
    Bezeichnung=@Bezeichnung,
    KVType=@KVType,
    NAZ_Beginn=@NAZ_Beginn,
    NAZ_Ende=@NAZ_Ende,
    NAZ_SA_Beginn=@NAZ_SA_Beginn,
    NAZ_SA_Ende=@NAZ_SA_Ende,
    NAZ_2412_Ende=@NAZ_2412_Ende,
    NAZ_3112_Ende=@NAZ_3112_Ende,
    NAZ_d=@NAZ_d,
    NAZ_w=@NAZ_w,

    DrUnit=@DrUnit,
    DrInMonths=@DrInMonths,
    DrInWeeks=@DrInWeeks,
    maxNAZ_d_DR=@maxNAZ_d_DR,
    maxNAZ_w_DR=@maxNAZ_w_DR,
    maxUebertragPos_DR=@maxUebertragPos_DR,
    maxUebertragNeg_DR=@maxUebertragNeg_DR,
    HAZ_d=@HAZ_d,
    HAZ_w=@HAZ_w,
    MaxHAZab_d_DR=@MaxHAZab_d_DR,
    MaxHAZab_w_DR=@MaxHAZab_w_DR,
    HAZab_w=@HAZab_w,

    minPause_1hWV=@minPause_1hWV,

    UeZ=@UeZ,
    UeZ_20bis6_SoFT=@UeZ_20bis6_SoFT,

    LZ_VM_Beginn=@LZ_VM_Beginn,
    LZ_VM_Ende=@LZ_VM_Ende,
    LZ_VM=@LZ_VM,
    LZ_NM_Beginn=@LZ_NM_Beginn,
    LZ_NM_Ende=@LZ_NM_Ende,
    LZ_NM=@LZ_NM,
    LZ_20bis6_SoFT=@LZ_20bis6_SoFT,
    LZ_8Dec=@LZ_8Dec,
    LZ_Sa_NM_Beginn=@LZ_Sa_NM_Beginn,
    LZ_Sa_NM_Ende=@LZ_Sa_NM_Ende,
    LZ_Sa_NM=@LZ_Sa_NM,
    
    LZ_Sa_beforeChristmas=@LZ_Sa_beforeChristmas,
    DateUpdate=NOW()
;

        "
    Public Shared ReadOnly DelKVitem As String = "


SET @Id=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE kvitems
SET geloschen=2,DateUpdate=NOW()
WHERE ID=@ID;

        "
#End Region


End Class

''' <summary>
''' Login lookup, last-login stamp, failed-password counting and client environment recording for
''' employees in the mitarbeiter table.
''' </summary>
Friend Class Login


#Region "Login"

    Public Shared ReadOnly GetLoginInfo As String = "

/*
SET @FirmaID='1';

#NUR EINES DER BEIDEN ÜBERGEBEN
SET @Benutzername='';
SET @UToken='YOUR_USER_TOKEN';
*/

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

# WICHTIG: Benutzername MUSS innerhalb der FirmenGruppe UNIQUE sein.

#Select Mitarbeiter
SELECT
    m.ID UserID,
    f.Id FirmaID,
    f.Name Firmaname,
    m.Benutzername,
    m.Passwort,
    m.PwdSalt,
    m.Nachname,
    m.Vorname,    
    m.islockedout,
    m.IsGleitzeit,
    
    f.firmengruppeid,
    f.URL_AliquotOnCreate,
    IF(ISNULL(a.adminfirmaid),0,1) IsAdmin,
    IF(ISNULL(aNow.adminfirmaid),0,1) IsAdminNow,
    IF(ISNULL(ag.MitarbeiterId),0,1) IsSysAdmin,
    NOW() ServerTimeStamp,
    IFNULL(fu.Id,0) FunktionID,
    IFNULL(fu.AllowFeeEdit,0) AllowFeeEdit,
    IF(f.id<>f2.id,1,0) IsForeignLogin
FROM mitarbeiter m
JOIN firma f ON m.firmaid=f.id
JOIN firmengruppe fg ON f.FirmengruppeID=fg.Id 
JOIN firma f2 ON f2.FirmengruppeID=fg.id
LEFT JOIN admin a ON m.id=a.mitarbeiterid
LEFT JOIN admin aNow ON m.id=aNow.mitarbeiterid AND m.firmaid=aNow.AdminFirmaID
LEFT JOIN admin_global ag ON m.id=ag.MitarbeiterId
LEFT JOIN funktion fu ON fu.id=m.funktionid
WHERE f2.ID=@FirmaID 
	AND f2.IsLockedOut=0
	AND
	(
		#Mitarbeiter muss aktiv sein
		(
			@UToken='' 
			AND m.Benutzername=@Benutzername 
			AND LENGTH(m.Benutzername)>0 
			AND LENGTH(m.Passwort)>0 
			AND m.geloschen=0
		)
		OR
		#Tokenbenutzer darf archiviert sein
		(
			@Benutzername = '' 
			AND m.Token=@UToken 
			AND m.geloschen<=1
		)
	)
GROUP BY m.ID
;

        "
    ''' <summary>
    ''' Looks up a user by name within one exact company, without the company-group logic of
    ''' GetLoginInfo. a_AdminFirmaID is 0 when no admin row exists, and the user gets one row per
    ''' admin entry because there is no grouping.
    ''' </summary>
    Public Shared ReadOnly GetLoginInfoV5_OLD As String = "

set @Benutzername=?;
set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    m.ID,
    m.Benutzername,
    m.Passwort,
    m.Nachname,
    m.Vorname,
    m.islockedout,
    f.firmengruppeid,
    IFNULL(a.adminfirmaid,0) a_AdminFirmaID

FROM mitarbeiter as m
JOIN firma as f on m.firmaid = f.id 
LEFT JOIN admin as a on a.mitarbeiterid=m.id

WHERE m.Benutzername =  @Benutzername AND m.firmaID = @FirmaID AND m.geloschen=0;

        "
    ''' <summary>
    ''' Stores the login time passed in, not NOW(), and resets FailedPasswordAttemptCount to 0, so a
    ''' successful login restarts the count toward lockout.
    ''' </summary>
    Public Shared ReadOnly SetLastLogin As String = "

set @LastLoginDate=?;
set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter SET 

    lastlogindate=@LastLoginDate, 
    FailedPasswordAttemptCount=0

    WHERE id=@MitarbeiterID;

        "
    ''' <summary>
    ''' MySQL evaluates single-table UPDATE assignments from left to right, so both IF tests see the
    ''' count already raised by one. From 9 the count becomes 10, 10 &gt; 9 holds, and islockedout
    ''' becomes 1 with LastLockedOutDate=NOW(). That makes the tenth consecutive failure the one
    ''' that locks. islockedout is recomputed on every call, and the lock date is kept unchanged
    ''' below the limit.
    ''' </summary>
    Public Shared ReadOnly SetWrongPWDCount As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter SET 
    FailedPasswordAttemptCount = FailedPasswordAttemptCount + 1, 
    islockedout =       IF(FailedPasswordAttemptCount > 9, 1, 0),
    LastLockedOutDate = IF(FailedPasswordAttemptCount > 9, NOW(), LastLockedOutDate)

WHERE id=@MitarbeiterID;

        "
    ''' <summary>
    ''' Updates only the existing versions_clients row matched by CompanyID and Name. If no row
    ''' matches, nothing is inserted and nothing changes.
    ''' </summary>
    Public Shared ReadOnly SetClientInfo As String = "

SET @CompanyID=?;
SET @Name=?;
SET @ScreenResolution=?;
SET @OS=?;
SET @InstalledNetFrameworks=?;
SET @UsedDbDriver=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE versions_clients  SET 
    ScreenResolution=@ScreenResolution,
    OS=@OS,
    InstalledNetFrameworks=@InstalledNetFrameworks,
    UsedDbDriver=@UsedDbDriver,
    DateUpdate=NOW()

WHERE CompanyID=@CompanyID AND Name=@Name;

        "

#End Region


End Class

''' <summary>
''' Internal mail: one mail_nachricht row per message and one mail_empfaenger row per receiver. The
''' receiver's Gesehen, Gelesen and Bestaetigt dates use 1900-01-01 to mean "not yet", and the 0/1
''' flags are derived by comparing against that date.
''' </summary>
Friend Class Mail
#Region "Mail"

#Region "Select"


    ''' <summary>
    ''' Sets the read time of one receiver to the value passed in. The join to mail_nachricht limits
    ''' the update to receivers of an existing mail. Passing 1900-01-01 makes IsRead 0 again in
    ''' GetPosteingang.
    ''' </summary>
    Public Shared ReadOnly SetMailRead As String = "

SET @MailID=?;
SET @MitarbeiterID=?;
SET @ReadDateTime=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


UPDATE mail_empfaenger AS me
INNER JOIN mail_nachricht AS mn ON mn.id=me.Mail_NachrichtID
SET me.gelesen=@ReadDateTime,
    me.dateupdate=now()
WHERE mn.id=@MailID AND me.MitarbeiterID=@MitarbeiterID;

"

    Public Shared ReadOnly GetMail As String = "

SET @MailID=?;
SET @IsPosteingang=?;
SET @MitarbeiterID=?;
SET @AutoMailReadOnOpen=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#Wenn Posteingang, setze geöffnete Mail auf 'Gelesen'
UPDATE mail_empfaenger AS me
INNER JOIN mail_nachricht AS mn ON mn.id=me.Mail_NachrichtID
SET me.gelesen=now(),
    me.dateupdate=now()
WHERE mn.id=@MailID AND me.MitarbeiterID=@MitarbeiterID AND me.gelesen=DATE('1900-01-01') AND @IsPosteingang=1 AND @AutoMailReadOnOpen=1;



SELECT
    mn.ID,
    mn.sender_MitarbeiterID,            
    IFNULL(CONCAT(sender.Vorname,' ',sender.Nachname),'') Von,            
	
    IFNULL(
	    GROUP_CONCAT(CONCAT(receiver.Vorname,' ',receiver.Nachname)SEPARATOR '; ')
    ,'') empfaenger,
	
    mn.betreff,
    mn.body,
    mn.important,
    mn.readonly,
    mn.datecreate,
    IF(currme.Bestaetigt=DATE('1900-01-01'),0,1) as IsOK,
    IFNULL(currme.Bestaetigt,DATE('1900-01-01')) as DateOK
FROM ( /* needed for performanceboost */
	SELECT
        mn.ID,
        mn.sender_MitarbeiterID, 
        mn.betreff,
        mn.body,
        mn.important,
        mn.readonly,
        mn.datecreate
	FROM mail_nachricht as mn
	WHERE mn.ID=@MailID
) mn
# Aktueller Empfänger für Bestätigt-Feld
LEFT JOIN mail_empfaenger as currme ON mn.id=currme.mail_nachrichtID AND currme.MitarbeiterID = @MitarbeiterID
/*SENDER KANN 0 SEIN (ApoTimer System)*/
LEFT JOIN mitarbeiter sender ON sender.id=mn.sender_mitarbeiterid
# Nicht nur nach mir selbst suchen, sonst finde ich die anderen Empfänger nicht!
LEFT JOIN mail_empfaenger as me ON mn.id=me.mail_nachrichtID 
LEFT JOIN mitarbeiter receiver ON receiver.id = me.MitarbeiterID 
;


        "
#End Region


    ''' <summary>
    ''' Upsert on ID that keeps datecreate. The second statement returns the given ID, or for a new
    ''' mail this connection's LAST_INSERT_ID().
    ''' </summary>
    Public Shared ReadOnly SetMail As String = "

set @id=?;
set @Betreff=?;
set @Body=?;
set @BodySize=?;
set @Sender_MitarbeiterID=?;
SET @Important=?;
SET @ReadOnly=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mail_nachricht (
        ID,
        Betreff,
        Body,
        BodySize,
        Sender_MitarbeiterID,
        important,
        readonly,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @Betreff,
        @Body,
        @BodySize,
        @Sender_MitarbeiterID,
        @Important,
        @ReadOnly,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        Betreff=@Betreff,
        Body=@Body,
        BodySize=@BodySize,
        Sender_MitarbeiterID=@Sender_MitarbeiterID,
        Important=@Important,
        ReadOnly=@ReadOnly,
        dateupdate=NOW();

SELECT IF(@ID=0,LAST_INSERT_ID(),@ID);

        "



    ''' <summary>
    ''' Returns one row per receiver with the company name. Each CK column is 1 once its date
    ''' differs from 1900-01-01. The inner joins drop receivers whose employee or company row is
    ''' missing.
    ''' </summary>
    Public Shared ReadOnly GetMailReceivers As String = "

SET @MailID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
       f.Name,
       me.ID,
       me.MitarbeiterID,
       m.Nachname,
       m.Vorname, 
       IF(me.Gesehen=DATE('1900-01-01'),0,1) as GesehenCK,              
       me.Gesehen,
       IF(me.Gelesen=DATE('1900-01-01'),0,1) as GelesenCK, 
       me.Gelesen,
       IF(me.Bestaetigt=DATE('1900-01-01'),0,1) as BestaetigtCK, 
       me.Bestaetigt
       
FROM mail_empfaenger as me
JOIN mitarbeiter as m ON me.mitarbeiterid=m.ID 
JOIN firma as f ON m.firmaid=f.id
WHERE me.Mail_NachrichtID=@MailID;



        "

    ''' <summary>
    ''' Upserts one receiver row by ID. mail_nachrichtID points at mail_nachricht.id, the same link
    ''' that GetMail and GetMailReceivers join on.
    ''' </summary>
    Public Shared ReadOnly SetMailReceivers As String = "

set @id=?;
set @mail_nachrichtID=?;
set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO mail_empfaenger (
        ID,
        mail_nachrichtID,
        MitarbeiterID,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @mail_nachrichtID,
        @MitarbeiterID,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        mail_nachrichtID=@mail_nachrichtID,
        MitarbeiterID=@MitarbeiterID,
        dateupdate=NOW();

        "
    ''' <summary>
    ''' Stamps NOW() as the confirmation time for one receiver of one mail. A repeated call moves
    ''' the date forward, since the old value is not checked.
    ''' </summary>
    Public Shared ReadOnly SetBestaetigt As String = "

set @MailID=?;
set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mail_empfaenger SET 

    Bestaetigt=now(), 
    dateupdate=now()

    WHERE MitarbeiterID=@MitarbeiterID AND mail_nachrichtID=@MailID;

        "

    ''' <summary>
    ''' Inbox of one employee: marks all mails received so far as seen, then lists those of the given
    ''' MailTypes value (Geloschen) in one folder (0 = not in a folder), newest first.
    ''' </summary>
    Public Shared ReadOnly GetPosteingang As String = "

SET @MitarbeiterID=?;
SET @Mailtyp=?;
SET @FolderId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Setze angezeigte Mails auf 'Gesehen'
UPDATE mail_empfaenger AS me
INNER JOIN mail_nachricht AS mn ON mn.id=me.Mail_NachrichtID
SET me.gesehen=now(),
    me.dateupdate=now()
WHERE me.mitarbeiterID=@MitarbeiterID AND me.gesehen=DATE('1900-01-01');

SELECT 
       mn.id, 
       mn.sender_mitarbeiterid,
       (SELECT CONCAT(Vorname,' ',Nachname)  FROM mitarbeiter WHERE id=mn.sender_mitarbeiterid) as Von,
       '' as Empfaenger,
       mn.Important,
       mn.betreff,
       mn.datecreate,
       IF(me.Gelesen=DATE('1900-01-01'),0,1) as IsRead
       
       
FROM mail_nachricht AS mn 
JOIN mail_empfaenger AS me ON mn.id=me.Mail_NachrichtID
WHERE me.mitarbeiterID=@MitarbeiterID
AND me.geloschen=@Mailtyp
AND me.FolderId=@FolderId
ORDER BY mn.datecreate DESC;


        "

    ''' <summary>
    ''' Counts unread receiver rows with geloschen=0 in every folder, because there is no FolderId
    ''' filter. Unlike GetPosteingang, it leaves Gesehen untouched. It compares against the literal
    ''' '1900-01-01 00:00:00', the same "not yet" date.
    ''' </summary>
    Public Shared ReadOnly GetNewMailCount As String = "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       COUNT(*)       
FROM mail_nachricht AS mn 
JOIN mail_empfaenger AS me ON mn.id=me.Mail_NachrichtID
WHERE me.mitarbeiterID=@MitarbeiterID AND me.Gelesen='1900-01-01 00:00:00'
AND me.geloschen=0;

        "

    Public Shared ReadOnly ChangeMailType_Posteingang As String = "

set @MitarbeiterID=?;
set @mail_NachrichtID=?;
set @NewMailType=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT me.id INTO @mail_EmpfaengerID FROM mail_nachricht AS mn 
JOIN mail_empfaenger AS me ON mn.id=me.Mail_NachrichtID
WHERE me.mitarbeiterID=@MitarbeiterID AND mn.id=@mail_NachrichtID;

UPDATE mail_empfaenger
SET geloschen=@NewMailType,
    dateupdate=now()
WHERE id=@mail_EmpfaengerID;

        "

    ''' <summary>
    ''' Sent mails of one employee of the given MailTypes value in one folder (0 = not in a folder),
    ''' newest first, with all receivers in one text.
    ''' </summary>
    Public Shared ReadOnly GetGesendet As String = "

SET @MitarbeiterID=?;
SET @Mailtyp=?;
SET @FolderId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
       ID,
       sender_MitarbeiterID,
       '' as Von,              

       (SELECT GROUP_CONCAT(CONCAT(m1.Vorname,' ', m1.Nachname)SEPARATOR '; ') FROM mail_empfaenger as me1 
JOIN mail_nachricht as mn1 ON me1.mail_nachrichtID=mn1.id
JOIN mitarbeiter as m1 ON m1.id=me1.mitarbeiterid 
WHERE mn1.sender_mitarbeiterID=@mitarbeiterid AND mn1.id=mn.id) as empfaenger,
               
       mn.Important,
       mn.betreff,
       mn.datecreate,
       0 as IsRead
       
FROM mail_nachricht as mn
WHERE mn.sender_MitarbeiterID=@MItarbeiterID
AND   mn.geloschen=@Mailtyp
AND   mn.FolderId=@FolderId
ORDER BY mn.datecreate DESC;


        "

    ''' <summary>
    ''' The sender's type lives on mail_nachricht itself, and the Sender_MitarbeiterID condition
    ''' means an id other than the sender's changes nothing. Receivers' mail_empfaenger rows are not
    ''' touched.
    ''' </summary>
    Public Shared ReadOnly ChangeMailType_Gesendet As String = "

set @MitarbeiterID=?;
set @mail_NachrichtID=?;
set @NewMailType=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mail_nachricht
SET geloschen=@NewMailType,
    dateupdate=now()
WHERE id=@mail_NachrichtID AND Sender_MitarbeiterID=@MitarbeiterID;

        "

    ''' <summary>
    ''' Files a received mail into one of the receiver's folders (0 = back out of any folder).
    ''' </summary>
    Public Shared ReadOnly SetMailFolderId_Posteingang As String = "

set @MitarbeiterID=?;
set @mail_NachrichtID=?;
set @FolderId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mail_empfaenger
SET FolderId=@FolderId,
    dateupdate=now()
WHERE MitarbeiterID=@MitarbeiterID AND mail_nachrichtID=@mail_NachrichtID;

        "

    ''' <summary>
    ''' Files a sent mail into one of the sender's folders (0 = back out of any folder).
    ''' </summary>
    Public Shared ReadOnly SetMailFolderId_Gesendet As String = "

set @MitarbeiterID=?;
set @mail_NachrichtID=?;
set @FolderId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mail_nachricht
SET FolderId=@FolderId,
    dateupdate=now()
WHERE id=@mail_NachrichtID AND Sender_MitarbeiterID=@MitarbeiterID;

        "

#End Region
End Class
End Namespace
