Namespace CSQLCmd
''' <summary>
''' Reads absences, deviations and rostered shifts for a company or for one employee over a date
''' range.
''' </summary>
Friend Class DienstplanV3
#Region "CORE EXTENDED"

    ''' <summary>
    ''' WhereStatus is a comma-separated list of status codes placed into an IN (...) clause.
    ''' </summary>
    Public Shared Function GetAbsence(WhereStatus As String) As String
        ' Only digits, commas, spaces and hyphens are copied into the SQL text.
        Dim SafeStatus As String = ""
        ' Nothing, or a string with none of those characters, leaves the IN list empty.
        If WhereStatus IsNot Nothing Then
            ' Filtering is per character, not per token. For example "2, 10, '99'" becomes "2, 10,
            ' 99" and "1a0" becomes "10", because quotes and letters are dropped and the pieces
            ' around them join up.
            For Each c As Char In WhereStatus
                ' The hyphen lets negative codes such as "-1" through. Commas are kept exactly as
                ' given, so the SQL is only valid if the remaining text is a well-formed list of
                ' numbers.
                If Char.IsDigit(c) OrElse c = ","c OrElse c = " "c OrElse c = "-"c Then SafeStatus &= c
            Next
        End If
        ' The date overlap is inclusive at both ends, and only employees of @FirmaID that are not
        ' deleted are included.
        Return "

SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWESENHEITEN
SELECT
    s1.ID,
    s1.mitarbeiterid,
    s1.beginn,
    s1.ende,
    s1.grundid,
    s1.Kommentar,
    s1.KommentarSichtbarkeit,
    s1.status
FROM sollzeiten_abwesend AS s1
JOIN mitarbeiter AS m ON s1.MitarbeiterID=m.ID AND m.FirmaID=@FirmaID
WHERE m.Geloschen=0
  AND s1.Beginn <= @Ende 
  AND s1.Ende >= @Beginn
  AND s1.geloschen=0 
  AND s1.status IN (" & SafeStatus & ") #(s1.status=2 OR s1.status=10 OR s1.status=99)
ORDER BY MitarbeiterID,s1.Beginn DESC
;

       "
    End Function


    ''' <summary>
    ''' Lines are an inner join, so deviations without lines are absent. Only statuses 3 and 10 are
    ''' read, with one row per line, ordered by employee, newest range first, then latest line
    ''' first.
    ''' </summary>
    Public Shared ReadOnly GetDevRep As String = "


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ZYKLISCHE ABWEICHUNGEN
SELECT
    EV.ID,
    EV.MitarbeiterID,
    EM1.Date_Start,
    EM1.Date_End,
    EM1.Repeat_Interval,
	Time_Start,
	Time_End,
	EL.TaetigkeitID,
	EL.GrundID,
    EV.Kommentar,
    EV.KommentarSichtbarkeit

FROM `sz_deviation_rep` EV
JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
LEFT JOIN istgrund ig ON ig.id=EL.grundid
JOIN mitarbeiter m ON m.id=EV.MitarbeiterID AND m.FirmaID=@FirmaID
WHERE EV.geloschen=0
  AND (EV.Status=3 OR EV.Status=10)
  AND EM1.Date_Start <=@Ende AND EM1.Date_End>=@Beginn
#GROUP BY EV.ID
ORDER BY MitarbeiterID,EM1.Date_Start DESC,Time_Start DESC

;



"

    Public Shared ReadOnly GetDevOnce As String = "


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWEICHUNGEN
SELECT
   MitarbeiterID,
   Beginn,
   Ende,
   sz.TaetigkeitID,
   sz.GrundID,
   sz.Kommentar,
   sz.KommentarSichtbarkeit
   
FROM sollzeiten_ohneturnus sz
JOIN mitarbeiter m ON sz.mitarbeiterid=m.id AND m.firmaid=@Firmaid
LEFT JOIN taetigkeit t ON sz.TaetigkeitID=t.ID 
WHERE sz.Beginn BETWEEN @Beginn AND ADDDATE(@Ende,1)
  AND /*GrundID=0 AND*/ m.Geloschen=0 
  AND sz.Geloschen=0 
  AND (sz.status=3 OR sz.status=10) 
ORDER BY MitarbeiterID,Beginn DESC



"

    Public Shared ReadOnly GetTurnus As String = "


SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#SOLLZEIT
SELECT
	ma.MitarbeiterID,
    a.Tagesdatum,  
    tt.Beginn,
    tt.Ende,
 	tt.TaetigkeitID,
	
	IFNULL(f.Name,'') as Feiertag,     
    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day2412,
    IFNULL(k.NAZ_3112_Ende,TIME('12:00:00')) AS Day3112 
FROM (
	SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
	FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum #AND ISNULL(f.Id)
CROSS JOIN (SELECT ID as MitarbeiterID,Nachname,Austrittsdatum FROM mitarbeiter WHERE FirmaID=@FIrmaID AND mitarbeiter.geloschen=0) AS ma  
LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID AND IF(Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,Austrittsdatum)>=a.Tagesdatum
	    AND t.id= (SELECT id FROM turnus 
	                        WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=a.Tagesdatum 
	                        ORDER BY beginn DESC, id DESC LIMIT 1)
	JOIN turnustag tt ON t.id=tt.TurnusID
						AND tt.TurnusWoche = TURNUSWOCHE(t.Beginn,t.Rythmus,a.Tagesdatum)
						AND tt.Tag = TURNUSTAG(a.Tagesdatum)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE a.Tagesdatum <= DATE(@Ende)
ORDER BY MitarbeiterID,Tagesdatum,Beginn
;



"

#End Region



#Region "CORE EXTENDED oByUID"

    ''' <summary>
    ''' Same as GetDevRep for one employee.
    ''' </summary>
    Public Shared ReadOnly GetDevRepByUID As String = "


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#ZYKLISCHE ABWEICHUNGEN
SELECT
    EV.ID,
    EV.MitarbeiterID,
    EM1.Date_Start,
    EM1.Date_End,
    EM1.Repeat_Interval,
	Time_Start,
	Time_End,
	EL.TaetigkeitID,
	EL.GrundID,
    EV.Kommentar,
    EV.KommentarSichtbarkeit

FROM `sz_deviation_rep` EV
JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
LEFT JOIN istgrund ig ON ig.id=EL.grundid
WHERE EV.geloschen=0 AND EV.MitarbeiterID=@UID
  AND (EV.Status=3 OR EV.Status=10)
  AND EM1.Date_Start <=@Ende AND EM1.Date_End>=@Beginn
#GROUP BY EV.ID
ORDER BY EM1.Date_Start DESC,Time_Start DESC

;



"

    ''' <summary>
    ''' Same date rule as GetDevOnce, but the employee's deletion flag is not checked and no order
    ''' is applied.
    ''' </summary>
    Public Shared ReadOnly GetDevOnceByUID As String = "


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#ABWEICHUNGEN
SELECT
   MitarbeiterID,
   Beginn,
   Ende,
   sz.TaetigkeitID,
   sz.GrundID,
   sz.Kommentar,
   sz.KommentarSichtbarkeit
   
FROM sollzeiten_ohneturnus sz
LEFT JOIN taetigkeit t ON sz.TaetigkeitID=t.ID 
WHERE sz.MitarbeiterID = @UID
  AND sz.Beginn BETWEEN @Beginn AND ADDDATE(@Ende,1)
  AND sz.Geloschen=0 
  AND (sz.status=3 OR sz.status=10) 



"

    ''' <summary>
    ''' Uses a fixed status set of 2, 10 and 99 and returns rows unordered.
    ''' </summary>
    Public Shared ReadOnly GetAbsenceByUID As String = "

SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#ABWESENHEITEN
SELECT
    s1.ID,
    s1.mitarbeiterid,
    s1.beginn,
    s1.ende,
    s1.grundid,
    s1.Kommentar,
    s1.KommentarSichtbarkeit,
    s1.status
FROM sollzeiten_abwesend AS s1
WHERE s1.MitarbeiterID=@UID
  AND s1.Beginn <= @Ende 
  AND s1.Ende >= @Beginn
  AND s1.geloschen=0
  AND (s1.status=2 OR s1.status=10 OR s1.status=99)
;



       "
    Public Shared ReadOnly GetTurnusByUID As String = "


SET @UID=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#SOLLZEIT
SELECT
	ma.MitarbeiterID,
    a.Tagesdatum,  
    tt.Beginn,
    tt.Ende,
 	tt.TaetigkeitID,
	
	IFNULL(f.Name,'') as Feiertag,     
    #KVItem
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day2412, 
    IFNULL(k.NAZ_3112_Ende,TIME('12:00:00')) AS Day3112 
FROM (
	SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
	FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum #AND ISNULL(f.Id)
JOIN (SELECT ID as MitarbeiterID,Nachname,Austrittsdatum FROM mitarbeiter WHERE ID=@UID AND mitarbeiter.geloschen=0) AS ma  
LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID AND IF(Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,Austrittsdatum)>=a.Tagesdatum
	    AND t.id= (SELECT id FROM turnus 
	                        WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=a.Tagesdatum 
	                        ORDER BY beginn DESC, id DESC LIMIT 1)
	JOIN turnustag tt ON t.id=tt.TurnusID
						AND tt.TurnusWoche = TURNUSWOCHE(t.Beginn,t.Rythmus,a.Tagesdatum)
						AND tt.Tag = TURNUSTAG(a.Tagesdatum)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE a.Tagesdatum <= DATE(@Ende)
;



"

#End Region

End Class
End Namespace
