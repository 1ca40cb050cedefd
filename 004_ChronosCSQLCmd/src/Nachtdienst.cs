/*
 * Holds MySQL command texts for night-duty settings, per-day duty assignments, manual duty dates,
 * fee groups and per-employee fee counts. Callers bind positional parameters in the order of the
 * leading SET @name=? lines, and the statements then use those variables. Writes are INSERT ... ON
 * DUPLICATE KEY UPDATE upserts stamped with NOW(). Fee groups and fee values are soft-deleted with
 * Geloschen=2, and reads keep only rows with Geloschen=0.
 */
namespace Chronos.CSQLCmd
{
    public static class Nachtdienst
    {

        public static readonly string GetNachtdienst = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ID,
    FirmaID,
    NachtdienstType,
    Beginn,
    MyGrp,
    MaxGrp,
    AmountDays,
    DiffDays,
    WDTag,
    WECombine,
    DateUpdate
FROM nachtdienst
WHERE firmaid=@FirmaID;

;

        ";

        /// <summary>
        /// If the ID already exists, every setting column is overwritten. DateUpdate comes from the
        /// server clock, not from a parameter.
        /// </summary>
        public static readonly string SetNachtdienst = @"

SET @ID=?;
SET @FirmaID=?;
SET @NachtdienstType=?;
SET @Beginn=?;
SET @MyGrp=?;
SET @MaxGrp=?;
SET @AmountDays=?;
SET @DiffDays=?;
SET @WDTag=?;
SET @WECombine=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO nachtdienst (
    ID,
    FirmaID,
    NachtdienstType,
    Beginn,
    MyGrp,
    MaxGrp,
    AmountDays,
    DiffDays,
    WDTag,
    WECombine,
    DateUpdate
) 
VALUES (
    @ID,
    @FirmaID,
    @NachtdienstType,
    @Beginn,
    @MyGrp,
    @MaxGrp,
    @AmountDays,
    @DiffDays,
    @WDTag,
    @WECombine,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FirmaID,
    NachtdienstType=@NachtdienstType,
    Beginn=@Beginn,
    MyGrp=@MyGrp,
    MaxGrp=@MaxGrp,
    AmountDays=@AmountDays,
    DiffDays=@DiffDays,
    WDTag=@WDTag,
    WECombine=@WECombine,
    DateUpdate=NOW()

;

        ";

        /// <summary>
        /// BETWEEN includes both ends. Days cleared to MitarbeiterID 0 by SetNachtdienst_Dienst are
        /// returned as well.
        /// </summary>
        public static readonly string GetNachtdienst_Dienste = @"

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    FirmaID,
    MitarbeiterID,
    Datum
FROM nachtdienst_dienste
WHERE firmaid=@FirmaID AND datum BETWEEN @Beginn AND @Ende;

;

        ";

        /// <summary>
        /// The inner join keeps only assignments with a matching mitarbeiter row, so days cleared
        /// to 0 are left out unless an employee with ID 0 exists.
        /// </summary>
        public static readonly string GetNachtdienst_Dienste_WithNames = @"

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    nd.FirmaID,
    nd.MitarbeiterID,
    m.Nachname,
    m.Vorname,
    nd.Datum
FROM nachtdienst_dienste AS nd
JOIN mitarbeiter AS m ON m.ID=nd.MitarbeiterID
WHERE nd.firmaid=@FirmaID AND nd.datum BETWEEN @Beginn AND @Ende
ORDER BY nd.Datum;

;

        ";

        public static readonly string SetNachtdienst_Dienst = @"

SET @FirmaID=?;
SET @MitarbeiterID=?;
SET @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @NewMAID=@MitarbeiterID;

SELECT IF(MitarbeiterID=@MitarbeiterID,@NewMAID:=0,MitarbeiterID) FROM nachtdienst_dienste WHERE FirmaID=@FirmaID AND Datum=@CurrentDate;

INSERT INTO nachtdienst_dienste (
    FirmaID,
    MitarbeiterID,
    Datum,
    DateUpdate
) 
VALUES (
    @FirmaID,
    @NewMAID,
    @CurrentDate,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FirmaID,
    MitarbeiterID=@NewMAID,
    Datum=@CurrentDate,
    DateUpdate=NOW()

;

        ";

        public static readonly string GetNDManuell = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Datum
FROM nachtdienst_manuell
WHERE firmaid=@FirmaID
ORDER BY datum DESC;

;

        ";

        /// <summary>
        /// A date that is already present is set back to status 0, which keeps
        /// SetNDManuell_EditModeOFF from removing it.
        /// </summary>
        public static readonly string SetNDManuell = @"

SET @FirmaID=?;
SET @Datum=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO nachtdienst_manuell (
    FirmaID,
    Datum,
    Status
) 
VALUES (
    @FirmaID,
    @Datum,
    0
) 
ON DUPLICATE KEY UPDATE 
    Status=0
;

        ";

        public static readonly string DelNDManuell = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM nachtdienst_manuell
WHERE firmaid=@FirmaID;

        ";

        /// <summary>
        /// Marks all of the company's manual dates with status 3. Dates saved again through
        /// SetNDManuell return to 0, and SetNDManuell_EditModeOFF deletes those still at 3, so
        /// calling ON, then the saves, then OFF leaves just the saved dates.
        /// </summary>
        public static readonly string SetNDManuell_EditModeON = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_manuell
SET status=3
WHERE firmaid=@FirmaID;

        ";

        public static readonly string SetNDManuell_EditModeOFF = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM nachtdienst_manuell
WHERE firmaid=@FirmaID AND status=3;

        ";

        public static readonly string GetFeeGroups = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ID,
    Kurz,
    Name
FROM nachtdienst_taxgruppen
WHERE FirmaID=@FirmaID
  AND Geloschen=0;

;
    

        ";

        /// <summary>
        /// A match on ID rewrites company, short name and name but leaves Geloschen as it is, so
        /// saving a deleted group does not restore it.
        /// </summary>
        public static readonly string SetFeeGroup = @"

SET @ID=?;
SET @FirmaID=?;
SET @Kurz=?;
SET @Name=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO nachtdienst_taxgruppen (
    ID,
    FirmaID,
    Kurz,
    Name,
    DateUpdate
) 
VALUES (
    @ID,
    @FirmaID,
    @Kurz,
    @Name,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FirmaID,
    Kurz=@Kurz,
    Name=@Name,
    DateUpdate=NOW()

;

        ";

        public static readonly string DelFeeGroup = @"

SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_taxgruppen
   SET Geloschen=2,
    DateUpdate=NOW()
WHERE ID=@ID;

;
    

        ";

        /// <summary>
        /// The fee-table conditions sit in the LEFT JOIN's ON clause, so every active group of the
        /// company appears, with gmID 0 and Anzahl 0 where the employee has no entry that day.
        /// </summary>
        public static readonly string GetFeeValues = @"

SET @FirmaID=?;
SET @MitarbeiterID=?;
SET @Datum=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	tg.ID gID,
	tg.Kurz, 
	tg.Name,
	IFNULL(tm.ID,0) gmID,
	IFNULL(tm.Anzahl,0) Anzahl  
FROM nachtdienst_taxgruppen tg
LEFT JOIN nachtdienst_taxgr_ma tm ON tg.ID=tm.TaxGrpID AND tm.MitarbeiterID=@MitarbeiterID AND tm.Datum=@Datum AND tm.Geloschen=0
WHERE tg.FirmaID=@FirmaID
  AND tg.Geloschen=0

    

        ";
        
        public static readonly string DelFeeValue = @"


SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_taxgr_ma
   SET Geloschen=2,
    DateUpdate=NOW()
WHERE ID=@ID;

    

        ";
        
        public static readonly string SetFeeValue = @"

SET @ID=?;
SET @TaxGrpID=?;
SET @MitarbeiterID=?;
SET @Datum=?;
SET @Anzahl=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO nachtdienst_taxgr_ma (
    ID,
    TaxGrpID,
    MitarbeiterID,
    Datum,
    Anzahl,
    DateUpdate
) 
VALUES (
    @ID,
    @TaxGrpID,
    @MitarbeiterID,
    @Datum,
    @Anzahl,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    TaxGrpID=@TaxGrpID,
    MitarbeiterID=@MitarbeiterID,
    Datum=@Datum,
    Anzahl=@Anzahl,
    DateUpdate=NOW()

;

        ";

        /// <summary>
        /// The date test sits in WHERE rather than in the ON clause, so only groups with at least
        /// one entry in the inclusive range are returned, each with its summed Anzahl.
        /// </summary>
        public static readonly string GetFeeValuesInMonth = @"

SET @FirmaID=?;
SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	tg.ID gID,
	tg.Kurz, 
	tg.Name,
	IFNULL(SUM(tm.Anzahl),0) Anzahl  
FROM nachtdienst_taxgruppen tg
LEFT JOIN nachtdienst_taxgr_ma tm ON tg.ID=tm.TaxGrpID AND tm.MitarbeiterID=@MitarbeiterID AND tm.Geloschen=0
WHERE tg.FirmaID=@FirmaID
  AND tg.Geloschen=0
  AND tm.Datum BETWEEN @Beginn AND @Ende
GROUP BY tg.ID

    

        ";

        /// <summary>
        /// The one-row derived table anchors both joins to the employee. Standby time is istzeit
        /// summed over GrundID 1 entries whose activity has Bereitschaft=1 and AllIn=1. That sum
        /// repeats on each duty row but is not summed again, so 3 duties and a standby sum of 600
        /// yield Nachtdienste 3 and Bereitschaft 600.
        /// </summary>
        public static readonly string GetNdBdInMonth = @"

SET @FirmaID=?;
SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	COUNT(nd.Datum) Nachtdienste,
	IFNULL(Bereitschaft,0) Bereitschaft
FROM (SELECT @MitarbeiterID MitarbeiterID) temp 
LEFT JOIN nachtdienst_dienste nd ON nd.MitarbeiterID=temp.MitarbeiterID
LEFT JOIN (
	SELECT
		MitarbeiterID,
		SUM(i.istzeit) Bereitschaft
	FROM istzeiten i
	JOIN taetigkeit t ON i.TaetigkeitID=t.ID
	WHERE i.MitarbeiterID=@MitarbeiterID 
	  AND i.GrundID=1 AND i.Beginn BETWEEN @Beginn AND @Ende
	  AND t.Bereitschaft=1 AND t.AllIn=1
) iz ON iz.MitarbeiterID=temp.MitarbeiterID
WHERE nd.Datum BETWEEN @Beginn AND @Ende
;

    

        ";


    }
}
