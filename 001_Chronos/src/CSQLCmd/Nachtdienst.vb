' Holds the MySQL command texts for night-duty planning. They cover the per-firm settings, the
' per-day duty assignments, manually entered dates, fee groups and per-employee fee counts. Each
' text first copies its positional ? parameters into user variables, so the caller must pass
' values in the order of its SET lines. Writes are upserts, so one text both creates and edits a
' row. Fee groups and fee values are soft-deleted with Geloschen=2, and every fee read filters on
' Geloschen=0.
Namespace CSQLCmd
Friend Class Nachtdienst

    Public Shared ReadOnly GetNachtdienst As String = "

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
    WDTagSo,
    WECombine,
    DateUpdate
FROM nachtdienst
WHERE firmaid=@FirmaID;

;

        "

    ''' <summary>
    ''' Upserts a settings row with parameters in SET order from ID to WECombine; the server sets
    ''' DateUpdate with NOW() on both insert and update.
    ''' </summary>
    Public Shared ReadOnly SetNachtdienst As String = "

SET @ID=?;
SET @FirmaID=?;
SET @NachtdienstType=?;
SET @Beginn=?;
SET @MyGrp=?;
SET @MaxGrp=?;
SET @AmountDays=?;
SET @DiffDays=?;
SET @WDTag=?;
SET @WDTagSo=?;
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
    WDTagSo,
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
    @WDTagSo,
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
    WDTagSo=@WDTagSo,
    WECombine=@WECombine,
    DateUpdate=NOW()

;

        "

    ''' <summary>
    ''' BETWEEN includes both the start and the end date.
    ''' </summary>
    Public Shared ReadOnly GetNachtdienst_Dienste As String = "

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    FirmaID,
    MitarbeiterID,
    Datum
FROM nachtdienst_dienste
WHERE firmaid=@FirmaID AND datum BETWEEN @Beginn AND @Ende

        "

    ''' <summary>
    ''' Merges two sources into one list per day. 'BD' rows come from planned times that have status
    ''' 3 or 10, an activity with Bereitschaft=1, and no deleted flag on the row or the employee.
    ''' 'ND' rows are the assigned night duties. DATE() strips the time so both halves share a date
    ''' column, and ordering by Datum then Planung puts 'BD' before 'ND' on the same day.
    ''' </summary>
    Public Shared ReadOnly GetNachtdienst_Dienste_WithNames As String = "

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	@FirmaID FirmaID,
	m.Id MitarbeiterID,
	m.Nachname,
	m.Vorname,
    'BD' Planung,
	DATE(so.Beginn) Datum
FROM sollzeiten_ohneturnus so
JOIN taetigkeit t ON t.id=so.TaetigkeitID 
JOIN mitarbeiter m ON so.MitarbeiterID=m.id
WHERE so.`Status` IN (3,10) AND so.beginn BETWEEN @Beginn AND @Ende AND so.Geloschen=0
  AND t.Bereitschaft=1
  AND m.geloschen=0 AND m.FirmaID=@FirmaID

UNION

SELECT
    nd.FirmaID,
    nd.MitarbeiterID,
    m.Nachname,
    m.Vorname,
    'ND' Planung,
    nd.Datum
FROM nachtdienst_dienste AS nd
JOIN mitarbeiter AS m ON m.ID=nd.MitarbeiterID
WHERE nd.firmaid=@FirmaID AND nd.datum BETWEEN @Beginn AND @Ende
ORDER BY Datum ASC, Planung ASC;

;

        "

    Public Shared ReadOnly SetNachtdienst_Dienst As String = "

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

        "

    Public Shared ReadOnly GetNDManuell As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Datum
FROM nachtdienst_manuell
WHERE firmaid=@FirmaID
ORDER BY datum DESC;

;

        "

    ''' <summary>
    ''' Inserts the date with Status 0 or resets an existing row to 0; either way
    ''' SetNDManuell_EditModeOFF will keep it.
    ''' </summary>
    Public Shared ReadOnly SetNDManuell As String = "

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

        "

    ''' <summary>
    ''' Removes all of the firm's manual dates, whatever their status.
    ''' </summary>
    Public Shared ReadOnly DelNDManuell As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM nachtdienst_manuell
WHERE firmaid=@FirmaID;

        "

    ''' <summary>
    ''' Marks all of the firm's dates with status 3. The edit works in this order: this call, then
    ''' SetNDManuell for each date to keep, then SetNDManuell_EditModeOFF. Example: with A, B and C
    ''' stored, saving A and D leaves B and C at 3, so the OFF call deletes B and C.
    ''' </summary>
    Public Shared ReadOnly SetNDManuell_EditModeON As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_manuell
SET status=3
WHERE firmaid=@FirmaID;

        "

    ''' <summary>
    ''' Deletes the dates still marked 3, which are the ones not saved again since the ON call.
    ''' </summary>
    Public Shared ReadOnly SetNDManuell_EditModeOFF As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM nachtdienst_manuell
WHERE firmaid=@FirmaID AND status=3;

        "

    Public Shared ReadOnly GetFeeGroups As String = "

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
    

        "

    Public Shared ReadOnly SetFeeGroup As String = "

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

        "

    ''' <summary>
    ''' Soft-deletes by ID alone, which hides the group from every fee read here.
    ''' </summary>
    Public Shared ReadOnly DelFeeGroup As String = "

SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_taxgruppen
   SET Geloschen=2,
    DateUpdate=NOW()
WHERE ID=@ID;

;
    

        "

    ''' <summary>
    ''' Lists every active fee group of the firm with the employee's count on one date. The LEFT
    ''' JOIN keeps groups that have no stored value, and IFNULL gives those groups gmID 0 and Anzahl
    ''' 0.
    ''' </summary>
    Public Shared ReadOnly GetFeeValues As String = "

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

    

        "

    Public Shared ReadOnly DelFeeValue As String = "


SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE nachtdienst_taxgr_ma
   SET Geloschen=2,
    DateUpdate=NOW()
WHERE ID=@ID;

    

        "

    ''' <summary>
    ''' Upserts by ID; an existing ID has its group, employee, date and count overwritten.
    ''' </summary>
    Public Shared ReadOnly SetFeeValue As String = "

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

        "

    ''' <summary>
    ''' Sums the counts per active group over the inclusive range. Example: values 2 and 3 give 5,
    ''' and a group with no values gets a NULL sum, which IFNULL turns into 0.
    ''' </summary>
    Public Shared ReadOnly GetFeeValuesInMonth As String = "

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
LEFT JOIN nachtdienst_taxgr_ma tm ON tg.ID=tm.TaxGrpID AND tm.MitarbeiterID=@MitarbeiterID AND tm.Geloschen=0 AND tm.Datum BETWEEN @Beginn AND @Ende
WHERE tg.FirmaID=@FirmaID
  AND tg.Geloschen=0
GROUP BY tg.ID

    

        "

    ''' <summary>
    ''' The one-row derived table anchors the LEFT JOINs, so exactly one row comes back and the
    ''' count is 0 when no duties fall in the range. iz aggregates without GROUP BY, so it yields at
    ''' most one row and cannot multiply the counted dates. Example: 4 duties and an istzeit sum of
    ''' 480 give (4, 480).
    ''' </summary>
    Public Shared ReadOnly GetNdBdInMonth As String = "

SET @FirmaID=?;
SET @MitarbeiterID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	COUNT(nd.Datum) Nachtdienste,
	IFNULL(Bereitschaft,0) Bereitschaft
FROM (SELECT @MitarbeiterID MitarbeiterID) temp 
LEFT JOIN nachtdienst_dienste nd ON nd.MitarbeiterID=temp.MitarbeiterID AND nd.Datum BETWEEN @Beginn AND @Ende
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
;

    

        "

End Class
End Namespace
