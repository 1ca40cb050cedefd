/*
 * Holds the SQL text for firm records. It covers reading and upserting a firm together with its
 * workweek settings, reading single settings, and locking a firm. It also updates admin info and
 * edition, lists firms, groups and the last login per computer, and creates a firm through a
 * stored function. Parameters are bound by the SET lines before the # comment marker, so the
 * caller's parameter order must follow those lines. Strings without SET lines take no parameters.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert Query-Constants
    /// Query-Methode: Query
    /// </summary>
    public static class Firma
    {
        #region SQL-Query Constants Firma
        /// <summary>
        /// Lists the firms for which the given MitarbeiterID has a row in admin. Firms with
        /// IsLockedOut other than 0 are dropped by the join condition. Every row carries the
        /// constant IsAdmin=1.
        /// </summary>
        public static readonly string GetFirmaWechseln = Query.CRLF + Query.CRLF +
                                "SET @UserID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT
  f.FirmengruppeID,
  f.ID,
  f.NameIntern,
  f.Name,
  1 IsAdmin
FROM admin a
JOIN firma f ON a.AdminFirmaID=f.ID AND f.IsLockedOut=0
WHERE a.MitarbeiterID=@UserID;
" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// The LEFT JOIN keeps a firm that has no workweek row, and the IFNULLs then supply
        /// defaults. For such a firm the result is IsAktiv 0, Beginn 2000-01-01 converted to DATE,
        /// and Rythmus 2. That last column comes back under the alias Rytmus, so readers must use
        /// that name. The #Workweek and #Echtzeiterfassung lines inside the column list are SQL
        /// comments.
        /// </summary>
        public static readonly string GetFirma = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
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
WHERE ID=@FirmaID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Returns only the Farbe column of one firm; an unknown ID yields no row.
        /// </summary>
        public static readonly string GetFarbe = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    Farbe
FROM firma WHERE ID=@FirmaID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Returns only the Edition column, which SetFirmaAdInfo writes.
        /// </summary>
        public static readonly string GetSoftwareEdition = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    Edition
FROM firma WHERE ID=@FirmaID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Returns the two AnzEditTage values of one firm, the user value first and the admin value
        /// second.
        /// </summary>
        public static readonly string GetAnzEditTage = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    AnzEditTage_User,
    AnzEditTage_Admin

FROM firma WHERE ID=@FirmaID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Returns the ApoSMS_User and ApoSMS_Pwd columns stored by SetFirma.
        /// </summary>
        public static readonly string GetApoSMSLogin = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    ApoSMS_User,
    ApoSMS_Pwd

FROM firma WHERE ID=@FirmaID;" + Query.CRLF + Query.CRLF + @"        ";
        public static readonly string SetFirma = Query.CRLF + Query.CRLF +
                                @"set @ID=?;" + Query.CRLF +
                                @"set @Short=?;" + Query.CRLF +
                                @"set @Name=?;" + Query.CRLF +
                                @"set @Adresse1=?;" + Query.CRLF +
                                @"set @Adresse2=?;" + Query.CRLF +
                                @"set @PLZ=?;" + Query.CRLF + Query.CRLF +
                                @"set @Ort=?;" + Query.CRLF +
                                @"set @Telefon=?;" + Query.CRLF +
                                @"set @Farbe=?;" + Query.CRLF +
                                @"set @FirmengruppeID=?;" + Query.CRLF +
                                @"set @ApoSMS_User=?;" + Query.CRLF +
                                @"set @ApoSMS_Pwd=?;" + Query.CRLF +
                                @"set @AnzEditTage_User=?;" + Query.CRLF +
                                @"set @AnzEditTage_Admin=?;" + Query.CRLF +
                                @"SET @URL_AliquotOnCreate=?;" + Query.CRLF +
                                @"set @Token=?;" + Query.CRLF + Query.CRLF +
                                
                                @"# Workweek" + Query.CRLF +
                                @"set @ww_IsAktiv=?;" + Query.CRLF + 
                                @"set @ww_Beginn=?;" + Query.CRLF + 
                                @"set @ww_Rythmus=?;" + Query.CRLF + Query.CRLF +

                                @"# Echtzeiterfassung" + Query.CRLF +
                                @"SET @Deviation_PreCheckIn=?;" + Query.CRLF +
                                @"SET @Deviation_PostCheckIn=?;" + Query.CRLF +
                                @"SET @Deviation_PreCheckOut=?;" + Query.CRLF +
                                @"SET @Deviation_PostCheckOut=?;" + Query.CRLF + Query.CRLF +

                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"INSERT INTO firma (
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
        Rythmus=@ww_Rythmus;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Reads the workweek row directly, without the defaults GetFirma applies. A firm with no
        /// row here returns nothing.
        /// </summary>
        public static readonly string GetWorkweek = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    IsAktiv, 
    Beginn,
    Rythmus

FROM workweek
WHERE FirmaID=@FirmaID;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// count(*) always yields exactly one row. It is 0 when no firm holds the token and greater
        /// than 0 when one or more do.
        /// </summary>
        public static readonly string GetTokenExists = Query.CRLF + Query.CRLF +
                                "set @token=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"select count(*) from firma where token=@token;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Two parameters, ID then Locked. A locked firm stops appearing in GetFirmaWechseln
        /// because that query requires IsLockedOut=0.
        /// </summary>
        public static readonly string SetFirmaLock = Query.CRLF + Query.CRLF +
                                @"SET @ID=?;" + Query.CRLF +
                                @"SET @Locked=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"UPDATE firma 
   SET IsLockedOut=@Locked
WHERE ID=@ID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Seven parameters in SET order, ending with Edition. The first statement only updates
        /// firma_adinfo and creates no row, so an ID without a firma_adinfo row changes only
        /// firma.Edition.
        /// </summary>
        public static readonly string SetFirmaAdInfo = Query.CRLF + Query.CRLF +
                                @"SET @ID=?;" + Query.CRLF +
                                @"SET @InstDate=?;" + Query.CRLF +
                                @"SET @InvDate=?;" + Query.CRLF +
                                @"SET @InvEndDate=?;" + Query.CRLF +
                                @"SET @Comment=?;" + Query.CRLF +
                                @"SET @ContractType=?;" + Query.CRLF +
                                @"SET @Edition=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"UPDATE firma_adinfo SET
    InstallDate=@InstDate,
    InvoiceStartDate=@InvDate,
    InvoiceEndDate=@InvEndDate,
    Comment=@Comment,
    ContractType=@ContractType
WHERE ID=@ID;

UPDATE firma SET
    Edition=@Edition
WHERE ID=@ID;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Takes no parameters. Both joins are inner joins, so a firm missing its firmengruppe or
        /// firma_adinfo row is left out. Rows are sorted by group name, then firm name.
        /// </summary>
        public static readonly string GetFirmaList = Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    f.ID,
    NameIntern,
    Edition,
    f.Name,
    FirmengruppeID,
    IsLockedOut,
    fa.InstallDate,
    fa.InvoiceStartDate,
    fa.InvoiceEndDate,
    fa.Comment,
    fa.ContractType
FROM firma f
JOIN firmengruppe fg ON fg.id=f.firmengruppeid
JOIN firma_adinfo fa ON f.id=fa.id
ORDER BY fg.name,f.Name;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Passes four parameters to the stored function sf_NeueFirma and returns its single result
        /// value as one row.
        /// </summary>
        public static readonly string SetNewFirma = Query.CRLF + Query.CRLF +
                                @"SET @FGName=?;" + Query.CRLF +
                                @"SET @FID=?;" + Query.CRLF +
                                @"SET @NameIntern=?;" + Query.CRLF +
                                @"SET @Name=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT sf_NeueFirma(@FGName,@FID,@NameIntern,@Name);" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Takes no parameters and returns every firm group sorted by Name.
        /// </summary>
        public static readonly string GetFirmengruppeList = Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    ID,
    Name,
    Adresse1,
    Adresse2,
    PLZ,
    Ort,
    Telefon
FROM firmengruppe
ORDER BY Name;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// The inner query takes MAX(ID) per FirmaID and Computername, skipping FirmaID 0 and
        /// below, and the join fetches that row's details. Tage counts days from the login date to
        /// today: a login yesterday at any hour gives 1, and one today gives 0. Output is ordered
        /// by firm, newest login first.
        /// </summary>
        public static readonly string GetLoginLog = Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT
	FirmaID,
	Computername,
	AppVersion,
    DATEDIFF(CURDATE(),loginzeit) Tage,
	Loginzeit
FROM (
	SELECT
		MAX(ID) ID
	FROM
	sessions_log
	WHERE FirmaID>0
	GROUP BY FirmaID,Computername
	) s
JOIN sessions_log s2 ON s.Id = s2.iD
ORDER BY FirmaID, Loginzeit DESC;" + Query.CRLF + Query.CRLF + @"        ";
        #endregion
    }
}
