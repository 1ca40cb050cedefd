' Holds the company-level SQL: company master data together with its workweek row, admin and
' contract info, lock state, client error logging, and copying employees with their latest turnus
' and turnustag rows to another company. Every string opens with SET lines that bind the
' positional ? parameters to session variables, so callers must pass values in exactly that order.
Namespace CSQLCmd
''' <summary>
''' Declared here without Partial, and the other Firma declarations merge into this one class.
''' </summary>
Friend Class Firma

    ''' <summary>
    ''' Six parameters in order: CompanyID, UserID, Version, Description, Stacktrace, LastActions.
    ''' Each call appends one row.
    ''' </summary>
    Public Shared ReadOnly SetException As String =
"

SET @CompanyID=?;
SET @UserID=?;
SET @Version=?;
SET @Description=?;
SET @Stacktrace=?;
SET @LastActions=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO _dev_errorlog_clients (
	CompanyID,
	UserID,
    Version,
	Description,
	Stacktrace,
	LastActions
) VALUES (
	@CompanyID,
	@UserID,
    @Version,
	@Description,
	@Stacktrace,
	@LastActions
);



        "

    ''' <summary>
    ''' Lists the companies the user may switch to. A company matches when the user has an admin row
    ''' for it. If the user has any admin_global row, every company with IsLockedOut=0 matches
    ''' instead. GROUP BY f.id folds the duplicates that several admin rows produce, and IsAdmin is
    ''' 1 if any of them names that company. For example, a global user with one admin row for
    ''' company 5 gets all unlocked companies, with IsAdmin 1 only on company 5. IsDemoExpired is 1
    ''' only for contract type 1 when DemoEndDate is before today.
    ''' </summary>
    Public Shared ReadOnly GetFirmaWechseln As String =
"

SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT 
	f.FirmengruppeID,
	f.ID,
	f.NameIntern,
	f.Name,
	MAX(IF(f.Id=a.AdminfirmaID ,1,0)) IsAdmin,
	IFNULL(IF(fi.ContractType=1 AND fi.DemoEndDate<CURDATE(),1,0),0) IsDemoExpired
FROM (SELECT @UserId Id) u
LEFT JOIN admin a           ON u.Id = a.MitarbeiterID
LEFT JOIN admin_global ag   ON u.Id = ag.MitarbeiterID
JOIN firma f ON (a.AdminFirmaID = f.ID OR ag.MitarbeiterId = u.Id) AND f.IsLockedOut=0
LEFT JOIN firma_adinfo fi ON f.Id=fi.Id
GROUP BY f.id
;


        "


    ''' <summary>
    ''' Parameters: old company, then new company. The steps run in order. First, the new company's
    ''' current employees get geloschen=3, and since every later step filters on geloschen=0, they
    ''' stay out of the rest. Next, the old company's active employees are copied with Id 0 and
    ''' ExterneMAID set to the source ID. Username, password and Token are blanked, and IsAutoBook
    ''' and URL_IsAutoCalc are set to 0. Function and activity are matched by Name, giving 0 when
    ''' there is no match. For each copy, the source turnus with the latest Beginn and its turnustag
    ''' rows are copied. Finally, TaetigkeitID is remapped by name. The employee INSERT has no
    ''' column list, so its select list must follow the mitarbeiter column order exactly.
    ''' </summary>
    Public Shared ReadOnly CopyMemberToCompany As String =
"

SET @OldFirmaId=?; #10065
SET @NewFirmaId=?; #10066

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


/*Alte Kopie löschen*/

UPDATE mitarbeiter SET geloschen=3
WHERE firmaid=@NewFirmaId;


/*Mitarbeiter kopieren*/

INSERT INTO mitarbeiter
SELECT 
	0 Id,
	m.id ExterneMAID,
	m.Nachname ,
	m.Vorname ,
	@NewFirmaId,
	IFNULL(t2.ID,0) TaetigkeitId,
	IFNULL(f2.ID,0) FunktionId,
	0 AbteilungId,
	m.Adresse1 ,
	m.Adresse2 ,
	m.PLZ ,
	m.Ort ,
	m.Email ,
	m.Mobil ,
	m.AnredeID ,
	m.TitelID ,
	m.Kuerzel ,
	m.Geburtsdatum ,
	m.VersNr ,
	m.EintrittsDatum ,
	m.AustrittsDatum ,
	m.FeiertageLautID ,
	m.IsGleitzeit ,
	m.Farbe ,
	m.Kommentar ,
	'' Benutzername ,
	'' Passwort ,
	m.LastLoginDate ,
	m.LastPasswordChangedDate ,
	m.IsApproved ,
	m.FailedPasswordAttemptCount ,
	m.IsLockedOut ,
	m.LastLockedOutDate ,
	0 IsAutoBook ,
	0 URL_IsAutoCalc ,
	m.URL_IsSechsteWoche ,
	m.URL_SechsteWoche ,
	m.URL_IsSiebteWoche ,
	m.URL_SiebteWoche ,
	m.URL_SiebteWocheEnde ,
	m.URL_IsNeuerAnspruch ,
	m.URL_NeuerAnspruch ,
	m.URL_MonateAliquot ,
	m.IsAlternativeDRStart ,
	m.AlternativeDRStart ,
	'' Token ,
	m.LohnverrMAID ,
	m.Notes ,
	m.Geloschen ,
	NOW(),
	NOW()
	
FROM mitarbeiter m
LEFT JOIN funktion f ON f.FirmaID = @OldFirmaId AND f.Id = m.FunktionID
LEFT JOIN taetigkeit t ON t.FirmaID = @OldFirmaId AND t.Id = m.TaetigkeitID 
LEFT JOIN funktion f2 ON f2.FirmaID = @NewFirmaId AND f2.Name = f.Name 
LEFT JOIN taetigkeit t2 ON t2.FirmaID = @NewFirmaId AND t2.Name = t.Name 
WHERE m.firmaid=@OldFirmaId AND m.geloschen=0
GROUP BY m.id;


/*Turnusse kopieren*/

INSERT INTO turnus (
	MitarbeiterId,
	Beginn,
	Ende,
	Rythmus,
	Wochenstunden,
	IsWeeklyDiff,
	WeeklyDiff,
	UseWorkweeks,
	KVitem,
	Abgeschlossen,
	DateUpdate,
	DateCreate
)
SELECT
	m.Id MitarbeiterId,
	t.Beginn,
	t.Ende, 
	t.Rythmus,
	t.Wochenstunden,
	t.IsWeeklyDiff,
	t.WeeklyDiff,
	t.UseWorkweeks,
	t.KVitem,
	t.Abgeschlossen,
	NOW() AS DateUpdate,
	NOW() AS DateCreate
FROM mitarbeiter m
JOIN turnus t ON m.ExterneMAID =t.MitarbeiterID AND t.Beginn = (SELECT MAX(Beginn) FROM turnus WHERE Mitarbeiterid=m.ExterneMAID )
WHERE m.firmaid=@NewFirmaId AND m.geloschen=0;


/*Turnustage kopieren*/

INSERT INTO turnustag (
	TurnusID,
	TurnusWoche,
	WeekOrder ,
	Tag ,
	SollArbeitszeit ,
	LZ50 ,
	LZ75 ,
	LZ100 ,
	SollArbeitszeit_SumTag ,
	Beginn ,
	Ende ,
	TaetigkeitID ,
	DateUpdate,
	DateCreate
)
SELECT
	t2.id,
	tt.TurnusWoche ,
	tt.WeekOrder ,
	tt.Tag ,
	tt.SollArbeitszeit ,
	tt.LZ50 ,
	tt.LZ75 ,
	tt.LZ100 ,
	tt.SollArbeitszeit_SumTag ,
	tt.Beginn ,
	tt.Ende ,
	tt.TaetigkeitID ,
	NOW() AS DateUpdate,
	NOW() AS DateCreate
FROM mitarbeiter m
JOIN turnus t ON m.ExterneMAID = t.MitarbeiterID AND t.Beginn = (SELECT MAX(Beginn) FROM turnus WHERE Mitarbeiterid=m.ExterneMAID )
JOIN turnustag tt ON t.Id = tt.TurnusID 
JOIN turnus t2 ON m.id = t2.MitarbeiterID 
WHERE m.firmaid=@NewFirmaId AND m.geloschen=0;


/* Taetigkeiten der Turnustage updaten */

UPDATE turnustag tt
JOIN taetigkeit tk ON tt.TaetigkeitID = tk.id 
JOIN turnus t ON t.Id = tt.TurnusID 
JOIN mitarbeiter m ON t.MitarbeiterID =m.id
	SET tt.TaetigkeitID = (SELECT tk2.Id FROM taetigkeit tk2 WHERE tk2.firmaid=@newfirmaid AND tk2.name=tk.name)
WHERE m.FirmaID =@NewFirmaId AND m.Geloschen =0;

        "


    ''' <summary>
    ''' Left-joins workweek, so a company without a workweek row still returns with IsAktiv 0,
    ''' Beginn 2000-01-01 and Rythmus 2. The last of these is aliased Rytmus.
    ''' </summary>
    Public Shared ReadOnly GetFirma As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ID,
    Short,
    Name,
    Adresse1,
    Adresse2,
    PLZ,
    Ort,
    Telefon,
    Farbe,
    FirmengruppeID,
    ApoSMS_User,
    ApoSMS_Pwd,
    AnzEditTage_User,  
    AnzEditTage_Admin,
    URL_AliquotOnCreate,
    Token,
    #Workweek
    IFNULL(IsAktiv,0) AS IsAktiv, 
    CONVERT(IFNULL(Beginn,'2000-01-01'),DATE) as Beginn,
    IFNULL(Rythmus,2) AS Rytmus,
    #Echtzeiterfassung
    Deviation_PreCheckIn,
    Deviation_PostCheckIn,
    Deviation_PreCheckOut,
    Deviation_PostCheckOut
FROM firma
LEFT JOIN workweek as ww ON ID=ww.FirmaID
WHERE ID=@FirmaID;

        "


    ''' <summary>
    ''' Returns only the Farbe column, and no row when the ID is unknown.
    ''' </summary>
    Public Shared ReadOnly GetFarbe As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    Farbe
FROM firma WHERE ID=@FirmaID;

        "


    ''' <summary>
    ''' When no firma_adinfo row exists, ContractType is null. The date column falls back to one
    ''' month after today whenever DemoEndDate is null.
    ''' </summary>
    Public Shared ReadOnly GetSoftwareEdition As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    f.Edition,
    fa.ContractType,
    IFNULL(DemoEndDate,ADDDATE(CURDATE(),INTERVAL 1 MONTH))
FROM firma f 
LEFT JOIN firma_adinfo fa ON f.id =fa.id
WHERE f.ID=@FirmaID;

        "


    Public Shared ReadOnly GetCompanyLinkActive As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    MAX(f2.Edition) HighestEdition
FROM firma f
JOIN firmengruppe fg ON f.FirmengruppeID = fg.id
JOIN firma f2 ON fg.Id = f2.FirmengruppeID 
WHERE f.id = @FirmaId AND f2.IsLockedOut=0;

        "


    ''' <summary>
    ''' Returns the user value first, then the admin value.
    ''' </summary>
    Public Shared ReadOnly GetAnzEditTage As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    AnzEditTage_User,
    AnzEditTage_Admin

FROM firma WHERE ID=@FirmaID;

        "


    Public Shared ReadOnly GetApoSMSLogin As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ApoSMS_User,
    ApoSMS_Pwd

FROM firma WHERE ID=@FirmaID;

        "


    Public Shared ReadOnly SetFirma As String =
"

set @ID=?;
set @Short=?;
set @Name=?;
set @Adresse1=?;
set @Adresse2=?;
set @PLZ=?;

set @Ort=?;
set @Telefon=?;
set @Farbe=?;
set @FirmengruppeID=?;
set @ApoSMS_User=?;
set @ApoSMS_Pwd=?;
set @AnzEditTage_User=?;
set @AnzEditTage_Admin=?;
SET @URL_AliquotOnCreate=?;
set @Token=?;

# Workweek
set @ww_IsAktiv=?;
set @ww_Beginn=?;
set @ww_Rythmus=?;

# Echtzeiterfassung
SET @Deviation_PreCheckIn=?;
SET @Deviation_PostCheckIn=?;
SET @Deviation_PreCheckOut=?;
SET @Deviation_PostCheckOut=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO firma (
        ID,
        short,
        name,
        Adresse1,
        Adresse2,
        PLZ,

        Ort,
        Telefon,
        Farbe,
        Firmengruppeid,
        aposms_user, 
        aposms_pwd,
        AnzEditTage_User,
        AnzEditTage_Admin,
        URL_AliquotOnCreate,
        Token,
        Deviation_PreCheckIn,
        Deviation_PostCheckIn,
        Deviation_PreCheckOut,
        Deviation_PostCheckOut,
        dateupdate,
        datecreate
    ) 
    VALUES (
        @ID,
        @Short,
        @Name,
        @Adresse1,
        @Adresse2,
        @PLZ,
        @Ort,
        @Telefon,
        @Farbe,
        @FirmengruppeID,
        @ApoSMS_User,
        @ApoSMS_Pwd,
        @AnzEditTage_User,
        @AnzEditTage_Admin,
        @URL_AliquotOnCreate,
        @Token,
        @Deviation_PreCheckIn,
        @Deviation_PostCheckIn,
        @Deviation_PreCheckOut,
        @Deviation_PostCheckOut,
        NOW(),
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        short=@Short,
        name=@Name,
        adresse1=@Adresse1,
        adresse2=@Adresse2,
        PLZ=@PLZ,
        ort=@Ort,
        telefon=@Telefon,
        Farbe=@Farbe,
        firmengruppeid=@FirmengruppeID,
        aposms_user=@ApoSMS_User,
        aposms_pwd=@ApoSMS_Pwd,
        AnzEditTage_User=@AnzEditTage_User,
        AnzEditTage_Admin=@AnzEditTage_Admin,
        URL_AliquotOnCreate=@URL_AliquotOnCreate,
        Token=@Token,
        Deviation_PreCheckIn=@Deviation_PreCheckIn,
        Deviation_PostCheckIn=@Deviation_PostCheckIn,
        Deviation_PreCheckOut=@Deviation_PreCheckOut,
        Deviation_PostCheckOut=@Deviation_PostCheckOut,
        dateupdate=NOW();

INSERT INTO workweek (
        FirmaID,
        IsAktiv,
        Beginn,
        Rythmus
    ) 
    VALUES (
        @ID,
        @ww_IsAktiv,
        @ww_Beginn,
        @ww_Rythmus
    ) 

ON DUPLICATE KEY UPDATE 

        IsAktiv=@ww_IsAktiv,
        Beginn=@ww_Beginn,
        Rythmus=@ww_Rythmus;

        "


    ''' <summary>
    ''' Returns no row when the company has no workweek entry, whereas GetFirma substitutes defaults
    ''' for that case.
    ''' </summary>
    Public Shared ReadOnly GetWorkweek As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    IsAktiv, 
    Beginn,
    Rythmus

FROM workweek
WHERE FirmaID=@FirmaID;

        "


    ''' <summary>
    ''' Counts companies whose token equals the parameter, so 0 means no company holds it.
    ''' </summary>
    Public Shared ReadOnly GetTokenExists As String =
"

set @token=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

select count(*) from firma where token=@token;

        "


    ''' <summary>
    ''' Parameters: company ID, then the value for IsLockedOut. GetFirmaWechseln,
    ''' GetCompanyLinkActive and GetMyCompanies only return companies where it is 0.
    ''' </summary>
    Public Shared ReadOnly SetFirmaLock As String =
"

SET @ID=?;
SET @Locked=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE firma 
   SET IsLockedOut=@Locked
WHERE ID=@ID;

        "


    ''' <summary>
    ''' Expects 13 parameters in the SET order. The first statement only UPDATEs firma_adinfo, so a
    ''' company without an adinfo row gets no new one there. Edition is still written to firma by
    ''' the second statement.
    ''' </summary>
    Public Shared ReadOnly SetFirmaAdInfo As String =
"

SET @ID=?;
SET @InstDate=?;
SET @DemoEndDate=?;
SET @InvDate=?;
SET @InvEndDate=?;
SET @Comment=?;
SET @ContractType=?;
SET @WaWi=?;
SET @Edition=?;
SET @mod_iCal=?;
SET @mod_PlannerDisplay=?;
SET @mod_Gantner=?;
SET @mod_InstantMessenger=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE firma_adinfo SET
    InstallDate=@InstDate,
    DemoEndDate=@DemoEndDate,
    InvoiceStartDate=@InvDate,
    InvoiceEndDate=@InvEndDate,
    Comment=@Comment,
    ContractType=@ContractType,
    WaWi=@WaWi,
    mod_iCal=@mod_iCal,
    mod_PlannerDisplay=@mod_PlannerDisplay,
    mod_Gantner=@mod_Gantner,
    mod_InstantMessenger=@mod_InstantMessenger
WHERE ID=@ID;

UPDATE firma SET
    Edition=@Edition
WHERE ID=@ID;

        "


    Public Shared ReadOnly GetFirmaList As String =
"

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    f.ID,
    NameIntern,
    Edition,
    f.Name,
    FirmengruppeID,
    IsLockedOut,
    fa.InstallDate,
    fa.DemoEndDate,
    fa.InvoiceStartDate,
    fa.InvoiceEndDate,
    fa.Comment,
    fa.ContractType,
    fa.WaWi,
    fa.mod_iCal,
    fa.mod_PlannerDisplay,
    fa.mod_Gantner,
    fa.mod_InstantMessenger,
	IF(
        IFNULL(fs.Value,fs3.Value),
        CONCAT(
            'NEU',
            IF(ISNULL(fs.Value),'*',''),
            IFNULL(CONCAT('/',fs2.Value),'')
            ),
        'ALT'
    ) VacCalc,
    IFNULL(fas.Sort,99)
FROM firma f
JOIN firmengruppe fg ON fg.id=f.firmengruppeid
JOIN firma_adinfo fa ON f.id=fa.id
LEFT JOIN firma_adinfo_status fas ON fa.ContractType=fas.id
LEFT JOIN firma_settings fs ON fs.Firmaid=f.id AND fs.`Key` = 'Absence\\VacMode'
LEFT JOIN firma_settings fs2 ON fs2.Firmaid=f.id AND fs2.`Key` = 'Absence\\VacType' 
LEFT JOIN firma_settings fs3 ON fs3.Firmaid=f.id AND fs3.`Key` = 'Absence\\VacCalcType'
ORDER BY fg.name,fas.Sort;

        "


    ''' <summary>
    ''' Names each contract type from firma_adinfo_status, largest count first. Types without a
    ''' status row are left out by the inner join.
    ''' </summary>
    Public Shared ReadOnly GetFirmaStatistic As String =
"

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	fas.name ContractType,
	COUNT(fa.id) Count
FROM firma f
JOIN firma_adinfo fa ON f.Id =fa.Id 
JOIN firma_adinfo_status fas ON fa.ContractType  = fas.ID 
GROUP BY fa.ContractType
ORDER BY COUNT(fa.id) DESC;

        "


    Public Shared ReadOnly SetNewFirma As String =
"

SET @FGName=?;
SET @FID=?;
SET @NameIntern=?;
SET @Name=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT sf_NeueFirma(@FGName,@FID,@NameIntern,@Name);

        "


    ''' <summary>
    ''' Parameters: employee, then current company. The first branch yields the current company if
    ''' it is unlocked. The second adds unlocked companies in the same group where the employee has
    ''' an admin row. UNION removes duplicates, so a company found by both branches appears once.
    ''' </summary>
    Public Shared ReadOnly GetMyCompanies As String =
"

SET @MitarbeiterID=?;
SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	f.id,f.NameIntern,f.Name 
FROM firma f
JOIN mitarbeiter m ON f.id=@FirmaID
WHERE f.IsLockedOut=0

UNION

SELECT
	f.id,f.NameIntern,f.Name 
FROM firma f
JOIN firma fg ON fg.FirmengruppeID =f.FirmengruppeID AND fg.Id = @FirmaID
JOIN admin a ON a.AdminfirmaID=f.id AND a.MitarbeiterID = @MitarbeiterID
WHERE f.IsLockedOut=0
;

        "


End Class
End Namespace
