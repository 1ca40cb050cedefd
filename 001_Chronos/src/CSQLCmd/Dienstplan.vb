Namespace CSQLCmd
''' <summary>
''' In GetTurnusInformation, a rota ends the day before the same employee's next rota begins: if the
''' next one begins on day 30, this one ends on day 29. The last rota runs 50 years past its start.
''' Rotas are kept if they cover Beginn, cover Ende, or start inside the period. Employees without
''' any rota drop out, because a NULL start fails every test. The two unnamed columns are 1 when the
''' rota covers Beginn and when it covers Ende, respectively. tt_Turnuswoche becomes 1 when the
''' stored week exceeds the rota's Rythmus. There is one row per rota day, or a single row with
''' zeroed tt columns when a rota has no days.
''' </summary>
Class Dienstplan

    ''' <summary>
    ''' Gibt die aktuellen Turnusinformationen für einen bestimmten Zeitraum zurück.
    ''' Parameter müssen beim Aufruf in folgender Reihenfolge übergeben werden: <br></br>
    ''' 1. Beginn als DateTime<br></br>
    ''' 2. Ende als DateTime<br></br>
    ''' 3. FirmenGruppenID als Int32<br></br>
    ''' </summary>
    ''' <remarks>
    ''' begin@=Date, ende@=Date, fgID@=Int32
    ''' </remarks>
    Public Shared ReadOnly GetTurnusInformation As String = "


set @Beginn=?;
set @Ende=?;
set @fgID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
       fg.id as fg_ID,
       fg.name as fg_Name,
       
       f.id as f_ID,
       f.name as f_Name,
       
       m.id as m_ID,
       m.nachname as m_Nachname,
       m.vorname as m_Vorname,
       m.farbe as m_Farbe, 
       
       IFNULL(th.id,0)as th_ID,
       IFNULL(th.Rythmus,0)as th_Rythmus,
       IFNULL(th.beginn,DATE('1900-01-01'))as th_Beginn,
       IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                             FROM turnus as tu where tu.beginn>th.beginn AND tu.mitarbeiterID=m.id 
                             ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(th.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01')) as th_Ende,
       
       IFNULL(tt.id,0)as tt_ID,
       IF(th.rythmus<tt.turnuswoche,1,IFNULL(tt.Turnuswoche,0))as tt_Turnuswoche,
       IFNULL(tt.tag,0)as tt_Tag,
       IFNULL(tt.beginn,time('00:00:00'))as tt_Beginn,
       IFNULL(tt.ende,time('00:00:00'))as tt_Ende,
       IFNULL(tt.sollarbeitszeit,0)as tt_SZ,
       IFNULL(tt.taetigkeitID,0)as tt_TaetigkeitID,
       IF(ISNULL(tt.taetigkeitID),0,(SELECT j.name from taetigkeit as j where j.id=tt.taetigkeitid))as tt_Taetigkeit
,th.beginn<=@Beginn AND
IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                            FROM turnus as tu where tu.beginn>th.beginn AND tu.mitarbeiterID=m.id 
                            ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(th.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01'))
>=@Beginn
,IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                            FROM turnus as tu where tu.beginn>th.beginn AND tu.mitarbeiterID=m.id 
                            ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(th.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01'))
>=@Ende AND
 th.beginn<=@Ende 
       
FROM firmengruppe as fg 
JOIN firma as f ON fg.id=f.firmengruppeID  
JOIN mitarbeiter as m ON f.id=m.firmaid 
LEFT JOIN turnus as th ON th.mitarbeiterid=m.id 
LEFT JOIN turnustag as tt ON th.id=tt.turnusid
WHERE fg.id=@fgID AND m.geloschen=0
  AND 
  (
  (
      th.beginn<=@Beginn AND
      IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                            FROM turnus as tu where tu.beginn>th.beginn AND tu.mitarbeiterID=m.id 
                            ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(th.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01'))
      >=@Beginn
  )
  OR
  (
      th.beginn<=@Ende AND
      IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
                            FROM turnus as tu where tu.beginn>th.beginn AND tu.mitarbeiterID=m.id 
                            ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(th.beginn,INTERVAL 50 YEAR)),DATE('1900-01-01'))
      >=@Ende
  )  
  OR
  (
     th.beginn>=@Beginn AND
     th.beginn<=@Ende
  )                             
  )
ORDER BY fg.id,f.name,m.nachname,m.vorname,th.beginn,tt.turnuswoche,tt.tag,tt.beginn;


"

    ''' <summary>
    ''' Parameters in order: FirmaID, Beginn, Ende. Both statements must run in this order on one
    ''' connection, because the second reads the session table temp that the first fills. Day
    ''' offsets a + 10·b + 100·c cover 0 to 999, so a period of 1200 days yields only its first
    ''' 1000. Each day takes the employee's latest rota starting on or before it, higher id on ties,
    ''' and only while Austrittsdatum, with 1900-01-01 meaning none, is not before the day. Holidays
    ''' empty Sollzeiten and block repeating deviations, which match every repeat_interval days from
    ''' Date_Start. Several absences on one day give several rows.
    ''' </summary>
    Public Shared ReadOnly GetDienstplanV2 As String = "

set @FirmaID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


#Erstelle Datumszeilen
DROP TEMPORARY TABLE IF EXISTS temp;
CREATE TEMPORARY TABLE temp ENGINE=MyISAM
SELECT
    a.Tagesdatum,
    IFNULL(f.Name,'') as f_Name,
    ma.MitarbeiterID,
    
    #TurnusID
    t.id AS t_TurnusID,            
    #Turnuswoche__Without_Calc
    #(MOD(FLOOR((DATEDIFF(Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1) AS t_TurnusWoche,
    TURNUSWOCHE(t.Beginn,t.Rythmus,Tagesdatum) AS t_TurnusWoche,
    #Turnustag 
    #MOD(DAYOFWEEK(Tagesdatum) +5,7)+1 AS t_Turnustag,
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
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum
CROSS JOIN (SELECT ID as MitarbeiterID,Nachname,Austrittsdatum FROM mitarbeiter WHERE FirmaID=@FIrmaID AND mitarbeiter.geloschen=0) AS ma  
LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID AND IF(Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,Austrittsdatum)>=a.Tagesdatum
     AND t.id= (SELECT id FROM turnus 
                           WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=a.Tagesdatum 
                           ORDER BY beginn DESC, id DESC LIMIT 1)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE a.Tagesdatum <= DATE(@Ende);


#Erstelle Dienstplan

SELECT
    temp.Tagesdatum,
    temp.MitarbeiterID,
        
   #Sollzeiten mit Feiertag und 24./31.12. Berücksichtigung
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
					t.Sollzeiten
			END
			,/*ELSE*/ #Wenn Feiertag 
			''
		)
	,'') AS Sollzeiten,
    
	#TaetigkeitenID
	IFNULL(t.TaetigkeitenID,'') AS TaetigkeitenID,
	
	#TaetigkeitenVisible
	#IFNULL(t.TaetigkeitenVisible,'') AS TaetigkeitenVisible,
	 
	#Sollzeiten_Abwesend - 0 oder GrundID, je nachdem, ob eine Abwesenheit geplant ist oder nicht
	IFNULL(sa.GrundID,0) AS IsAbwesend_GrundID,
	IFNULL(ig.Name,'') AS IsAbwesend_Grund,
	
	#IsTurAbw
	IF(ISNULL(isso.Beginn),0,1) AS IsTurAbw,
	
	#Turnusabweichung
	IFNULL(so.TurAbw_Zeiten,'') AS TurAbw_Zeiten,
	
	#TurAbw_TaetigkeitID
	IFNULL(so.TurAbw_TaetigkeitID,'') AS TurAbw_TaetigkeitID,
	
	#TurAbw_GrundID
	IFNULL(so.TurAbw_GrundID,'') AS TurAbw_GrundID,
	
	#DevRep_Zeiten
	IFNULL(Dev_Rep.DevRep_Zeiten,'') AS DevRep_Zeiten,
	
	#DevRep_TaetigkeitID
	IFNULL(Dev_Rep.DevRep_TaetigkeitID,'') AS DevRep_TaetigkeitID,
	
	#DevRep_GrundID
IFNULL(Dev_Rep.DevRep_GrundID,'') AS DevRep_GrundID
    
FROM temp
#Abwesenheiten
LEFT JOIN (SELECT
               s1.grundid,
               s1.beginn,
               s1.ende,
               s1.mitarbeiterid,
               s1.status,
               s1.geloschen
           FROM sollzeiten_abwesend AS s1
           JOIN mitarbeiter AS m1 ON s1.MitarbeiterID=m1.ID AND m1.FirmaID=@FirmaID
           ) AS sa ON temp.Tagesdatum BETWEEN DATE(sa.Beginn) AND DATE(sa.Ende) AND temp.MitarbeiterID=sa.MitarbeiterID AND (sa.Status=2 OR sa.Status=10 OR sa.Status=99) AND sa.geloschen=0 /*Status 2 fuer ChefBestaetigt, Status 99 fuer UserGebucht*/
#IstGrund - Name
LEFT JOIN istgrund AS ig ON sa.GrundID=ig.id

#IsTurAbw
LEFT JOIN (SELECT
               sollzeiten_ohneturnus.mitarbeiterid,
               DATE(Beginn) Beginn
           FROM sollzeiten_ohneturnus
           JOIN mitarbeiter ON sollzeiten_ohneturnus.mitarbeiterid=mitarbeiter.id AND mitarbeiter.firmaid=@Firmaid
           WHERE /*GrundID=0 AND*/ sollzeiten_ohneturnus.Geloschen=0 
              AND (status=3 OR status=10)
           GROUP BY sollzeiten_ohneturnus.mitarbeiterid,DATE(Beginn)) AS isso ON isso.beginn = temp.Tagesdatum AND isso.MitarbeiterID=temp.MitarbeiterID

#TurAbw_Zeiten
LEFT JOIN (SELECT
               MitarbeiterID,
               DATE(beginn) AS Tagesdatum,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'),' - ',TIME_FORMAT(Ende, '%H:%i')) SEPARATOR ', ') AS TurAbw_Zeiten,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.TaetigkeitID,CHAR) SEPARATOR ', ') AS TurAbw_TaetigkeitID,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.GrundID,CHAR) SEPARATOR ', ') AS TurAbw_GrundID
           FROM sollzeiten_ohneturnus
           JOIN mitarbeiter ON sollzeiten_ohneturnus.mitarbeiterid=mitarbeiter.id AND mitarbeiter.firmaid=@Firmaid
           LEFT JOIN taetigkeit ON sollzeiten_ohneturnus.TaetigkeitID=taetigkeit.ID 
           WHERE /*GrundID=0 AND*/ sollzeiten_ohneturnus.Geloschen=0 
              AND (status=3 OR status=10) 
              #AND (sollzeiten_ohneturnus.TaetigkeitID=0 OR taetigkeit.firmaid=@firmaid)
           GROUP BY MitarbeiterID,DATE(Beginn)
           ) AS so ON temp.Tagesdatum=so.Tagesdatum AND temp.MitarbeiterID=so.MitarbeiterID

#Dev_Rep_Zeiten
LEFT JOIN (SELECT
			    EV.MitarbeiterID,
				EM1.Date_Start,
				EM1.Date_End,
				EM1.Repeat_Interval,
				GROUP_CONCAT(TIME_FORMAT(Time_Start,'%H:%i'),'-',TIME_FORMAT(Time_End,'%H:%i') ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') DevRep_Zeiten,
		        GROUP_CONCAT(CONVERT(EL.TaetigkeitID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_TaetigkeitID,
                GROUP_CONCAT(CONVERT(EL.GrundID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_GrundID
       		FROM `sz_deviation_rep` EV
			JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
			JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
			JOIN mitarbeiter m ON m.id=EV.MitarbeiterID AND m.FirmaID=@FirmaID
			WHERE EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 ) 
			AND Dev_Rep.MitarbeiterID=temp.MitarbeiterID
			AND temp.f_name = ''

#Sollzeit
LEFT JOIN (SELECT
               t1.MitarbeiterID,
               t1.id AS Turnusid,
               t2.tag,
               t2.turnuswoche,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(t2.Beginn, '%H:%i'),' - ',TIME_FORMAT(t2.Ende, '%H:%i')) ORDER BY t2.Beginn SEPARATOR ', ') AS Sollzeiten,
               GROUP_CONCAT(CONVERT(t2.TaetigkeitID,CHAR) ORDER BY t2.Beginn SEPARATOR ', ') AS TaetigkeitenID
               #GROUP_CONCAT(CONVERT(tk.visible,CHAR) ORDER BY t2.Beginn SEPARATOR ', ') AS TaetigkeitenVisible
           FROM turnus as t1
           JOIN turnustag AS t2 on t1.id=t2.turnusid
           JOIN mitarbeiter as m1 on m1.id=t1.mitarbeiterid  AND m1.FirmaID=@FirmaID
           JOIN taetigkeit as tk on tk.id=t2.taetigkeitid
           WHERE m1.firmaid=@FirmaID
           GROUP BY t2.turnusid, t2.turnuswoche,t2.tag
           ) AS t ON t.tag=temp.t_turnustag AND t.turnuswoche=temp.t_turnuswoche AND t.turnusid=temp.t_turnusid AND t.MitarbeiterID=temp.MitarbeiterID
ORDER BY temp.MitarbeiterID,temp.Tagesdatum DESC,sa.Beginn DESC

;




"

    ''' <summary>
    ''' Parameters in order: FirmaID, Date. This builds the same plan as GetDienstplanV2 for one
    ''' day, but without a session table, so it does not touch temp. Only employees whose entry and
    ''' exit dates include the day, or whose exit is 1900-01-01, are listed. Art and Zeiten take the
    ''' first filled source in this order: TurAbw_Zeiten, DevRep_Zeiten, an absence (then Zeiten
    ''' holds the reason name), and finally the rota times. An absence therefore shows only when
    ''' there is no deviation that day. Name is the surname, a space, the first letter of the first
    ''' name and a period. Rows are sorted by function name, then name; employees without a matching
    ''' funktion row get NULL as Funktion, which sorts first. Several absences on the day give
    ''' several rows for one employee.
    ''' </summary>
    Public Shared ReadOnly GetDienstplanV2_MOBIL As String = "


set @FirmaID=?;
set @Date=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Erstelle Dienstplan


SELECT
	dp.Name,
	f.Name Funktion,
	CASE
		WHEN LENGTH(TurAbw_Zeiten)>0 THEN 'Turnusabweichung'
		WHEN LENGTH(DevRep_Zeiten)>0 THEN 'Zyklische Abweichung'
		WHEN Abw_GrundID>0 THEN 'Abwesend'
		ELSE 'Turnus'
	END AS Art,
	CASE
		WHEN LENGTH(TurAbw_Zeiten)>0 THEN TurAbw_Zeiten
		WHEN LENGTH(DevRep_Zeiten)>0 THEN DevRep_Zeiten
		WHEN Abw_GrundID>0 THEN Abw_GrundName
		ELSE Sollzeiten
	END AS Zeiten
FROM (
#############################################################
####################    DP BEGIN
#############################################################
SELECT
	temp.Tagesdatum,
	temp.MitarbeiterID,
	temp.FunktionID,
	temp.Name, 
	#Sollzeiten mit Feiertag und 24./31.12. Berücksichtigung
	IFNULL(
		IF(temp.f_name='',
			CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
				#Wenn 24.12.
				(SELECT
					GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day2412,temp.Day2412,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
				#Entfernt Nachmittage vom 24.12.
				AND TIME(tmpt.Beginn)<temp.Day2412
				LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
				#Wenn 31.12.
				(SELECT
					GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day3112,temp.Day3112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
				#Entfernt Nachmittage vom 31.12.
				AND TIME(tmpt.Beginn)<temp.Day3112
				LIMIT 1)
			ELSE               
		      #Wenn NICHT 24. oder 31.12.
				t.Sollzeiten
			END
         ,/*ELSE*/ #Wenn Feiertag 
         ''
        )
    ,'') AS Sollzeiten,
    
	#TaetigkeitenID
	IFNULL(t.TaetigkeitenID,'') AS TaetigkeitenID,
	
	#TaetigkeitenVisible
	#IFNULL(t.TaetigkeitenVisible,'') AS TaetigkeitenVisible,
	    
	#Sollzeiten_Abwesend - 0 oder GrundID, je nachdem, ob eine Abwesenheit geplant ist oder nicht
	IFNULL(sa.GrundID,0) AS Abw_GrundID,
	IFNULL(ig.Name,'') AS Abw_GrundName,
	
	#IsTurAbw
	#IF(ISNULL(isso.Beginn),0,1) AS IsTurAbw,
	
	#Turnusabweichung
	IFNULL(so.TurAbw_Zeiten,'') AS TurAbw_Zeiten,
	
	#TurAbw_TaetigkeitID
	IFNULL(so.TurAbw_TaetigkeitID,'') AS TurAbw_TaetigkeitID,
	
	#TurAbw_GrundID
	IFNULL(so.TurAbw_GrundID,'') AS TurAbw_GrundID,
	
	#DevRep_Zeiten
	IFNULL(Dev_Rep.DevRep_Zeiten,'') AS DevRep_Zeiten,
	
	#DevRep_TaetigkeitID
	IFNULL(Dev_Rep.DevRep_TaetigkeitID,'') AS DevRep_TaetigkeitID,
	
	#DevRep_GrundID
	IFNULL(Dev_Rep.DevRep_GrundID,'') AS DevRep_GrundID

#############################################################
####################    TEMP TABLE BEGIN
#############################################################
FROM 
( 
	SELECT
		a.Tagesdatum,
		IFNULL(f.Name,'') as f_Name,
		ma.MitarbeiterID,
		ma.FunktionID,
		CONCAT(ma.Nachname,' ',SUBSTR(ma.Vorname,1,1),'.') Name,
		
		#TurnusID
		t.id AS t_TurnusID,            
		#Turnuswoche__Without_Calc
		TURNUSWOCHE(t.Beginn,t.Rythmus,Tagesdatum)AS t_TurnusWoche,	
        #Turnustag 
		TURNUSTAG(Tagesdatum) AS t_Turnustag,

		#KVItem
		IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day2412, 
		IFNULL(k.NAZ_3112_Ende,TIME('12:00:00')) AS Day3112 
	FROM (SELECT @Date Tagesdatum) a
	CROSS JOIN (SELECT ID as MitarbeiterID,FunktionID,Nachname,Vorname,Austrittsdatum FROM mitarbeiter WHERE FirmaID=@FIrmaID AND mitarbeiter.geloschen=0
							AND (@Date BETWEEN EintrittsDatum AND AustrittsDatum OR AustrittsDatum=DATE('1900-01-01'))
							) AS ma 
	LEFT JOIN feiertage AS f ON f.Datum=@Date
	LEFT JOIN turnus as t ON t.MitarbeiterID=ma.MitarbeiterID
	     AND t.id= (SELECT id FROM turnus 
	                           WHERE mitarbeiterid=ma.MitarbeiterID  AND Beginn<=@Date 
	                           ORDER BY beginn DESC, id DESC LIMIT 1) 
	LEFT JOIN kvitems AS k ON t.kvitem=k.id
) temp
#############################################################
####################    TEMP TABLE EMD
#############################################################

#Abwesenheiten
LEFT JOIN (SELECT
               s1.grundid,
               s1.beginn,
               s1.ende,
               s1.mitarbeiterid,
               s1.status,
               s1.geloschen
           FROM sollzeiten_abwesend AS s1
           JOIN mitarbeiter AS m1 ON s1.MitarbeiterID=m1.ID AND m1.FirmaID=@FirmaID
           ) AS sa ON temp.Tagesdatum BETWEEN DATE(sa.Beginn) AND DATE(sa.Ende) AND temp.MitarbeiterID=sa.MitarbeiterID AND (sa.Status=2 OR sa.Status=10 OR sa.Status=99) AND sa.geloschen=0 /*Status 2 fuer ChefBestaetigt, Status 99 fuer UserGebucht*/
#IstGrund - Name
LEFT JOIN istgrund AS ig ON sa.GrundID=ig.id

#IsTurAbw
#LEFT JOIN (SELECT
#               sollzeiten_ohneturnus.mitarbeiterid,
#               DATE(Beginn) Beginn
#           FROM sollzeiten_ohneturnus
#           JOIN mitarbeiter ON sollzeiten_ohneturnus.mitarbeiterid=mitarbeiter.id AND mitarbeiter.firmaid=@Firmaid
#           WHERE /*GrundID=0 AND*/ sollzeiten_ohneturnus.Geloschen=0 
#              AND (status=3 OR status=10)
#           GROUP BY sollzeiten_ohneturnus.mitarbeiterid,DATE(Beginn)) AS isso ON isso.beginn = temp.Tagesdatum AND isso.MitarbeiterID=temp.MitarbeiterID

#TurAbw_Zeiten
LEFT JOIN (SELECT
               MitarbeiterID,
               DATE(beginn) AS Tagesdatum,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'),' - ',TIME_FORMAT(Ende, '%H:%i')) SEPARATOR ', ') AS TurAbw_Zeiten,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.TaetigkeitID,CHAR) SEPARATOR ', ') AS TurAbw_TaetigkeitID,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.GrundID,CHAR) SEPARATOR ', ') AS TurAbw_GrundID
           FROM sollzeiten_ohneturnus
           JOIN mitarbeiter ON sollzeiten_ohneturnus.mitarbeiterid=mitarbeiter.id AND mitarbeiter.firmaid=@Firmaid
           LEFT JOIN taetigkeit ON sollzeiten_ohneturnus.TaetigkeitID=taetigkeit.ID 
           WHERE /*GrundID=0 AND*/ sollzeiten_ohneturnus.Geloschen=0 
              AND (status=3 OR status=10) 
              #AND (sollzeiten_ohneturnus.TaetigkeitID=0 OR taetigkeit.firmaid=@firmaid)
           GROUP BY MitarbeiterID,DATE(Beginn)
           ) AS so ON temp.Tagesdatum=so.Tagesdatum AND temp.MitarbeiterID=so.MitarbeiterID

#Dev_Rep_Zeiten
LEFT JOIN (SELECT
			    EV.MitarbeiterID,
				EM1.Date_Start,
				EM1.Date_End,
				EM1.Repeat_Interval,
				GROUP_CONCAT(TIME_FORMAT(Time_Start,'%H:%i'),'-',TIME_FORMAT(Time_End,'%H:%i') ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') DevRep_Zeiten,
		        GROUP_CONCAT(CONVERT(EL.TaetigkeitID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_TaetigkeitID,
                GROUP_CONCAT(CONVERT(EL.GrundID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_GrundID
       		FROM `sz_deviation_rep` EV
			JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
			JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
			JOIN mitarbeiter m ON m.id=EV.MitarbeiterID AND m.FirmaID=@FirmaID
			WHERE EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 ) 
			AND Dev_Rep.MitarbeiterID=temp.MitarbeiterID
			AND temp.f_name = ''

#Sollzeit
LEFT JOIN (SELECT
               t1.MitarbeiterID,
               t1.id AS Turnusid,
               t2.tag,
               t2.turnuswoche,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(t2.Beginn, '%H:%i'),' - ',TIME_FORMAT(t2.Ende, '%H:%i')) ORDER BY t2.Beginn SEPARATOR ', ') AS Sollzeiten,
               GROUP_CONCAT(CONVERT(t2.TaetigkeitID,CHAR) ORDER BY t2.Beginn SEPARATOR ', ') AS TaetigkeitenID
               #GROUP_CONCAT(CONVERT(tk.visible,CHAR) ORDER BY t2.Beginn SEPARATOR ', ') AS TaetigkeitenVisible
           FROM turnus as t1
           JOIN turnustag AS t2 on t1.id=t2.turnusid
           JOIN mitarbeiter as m1 on m1.id=t1.mitarbeiterid  AND m1.FirmaID=@FirmaID
           JOIN taetigkeit as tk on tk.id=t2.taetigkeitid
           WHERE m1.firmaid=@FirmaID
           GROUP BY t2.turnusid, t2.turnuswoche,t2.tag
           ) AS t ON t.tag=temp.t_turnustag AND t.turnuswoche=temp.t_turnuswoche AND t.turnusid=temp.t_turnusid AND t.MitarbeiterID=temp.MitarbeiterID
ORDER BY temp.MitarbeiterID,temp.Tagesdatum DESC
) dp
#############################################################
####################    DP END
#############################################################
LEFT JOIN funktion f ON f.Id=dp.funktionid
ORDER BY f.Name,dp.name
;




"

    ''' <summary>
    ''' Parameters in order: Firmaid, MitarbeiterID, Beginn, Ende. This returns the same columns as
    ''' GetDienstplanV2 for one employee, but Sollzeiten and TaetigkeitenID are always empty, so
    ''' only deviations and absences fill a day. It shares the 999-day limit and the temp table name
    ''' with GetDienstplanV2. A sollzeiten_ohneturnus entry without an existing taetigkeit row is
    ''' left out here, because of the inner join. IsTurAbw is 1 whenever TurAbw_Zeiten is present.
    ''' Absence rows compare the day with the DATE() parts of beginn and ende.
    ''' </summary>
    Public Shared ReadOnly DienstplanV2_CompGroupTasks As String = "


set @Firmaid=?;
set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



#Erstelle Datumszeilen
DROP TEMPORARY TABLE IF EXISTS temp;
CREATE TEMPORARY TABLE temp ENGINE=MyISAM
SELECT
    a.Tagesdatum,
    IFNULL(f.Name,'') as f_Name,
    @MitarbeiterID as MitarbeiterID
    
FROM (
    SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a)) DAY AS Tagesdatum
    FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
) a
LEFT JOIN feiertage AS f ON a.Tagesdatum=f.Datum
WHERE a.Tagesdatum <= DATE(@Ende);


#Erstelle Dienstplan

SELECT

    temp.Tagesdatum,
    temp.MitarbeiterID,
        
    #Sollzeiten mit Feiertag und 24./31.12. Berücksichtigung
    '' AS Sollzeiten,
    
    #TaetigkeitenID
    '' AS TaetigkeitenID,
      
    #TaetigkeitenVisible
    #'' AS TaetigkeitenVisible,
             
    #Sollzeiten_Abwesend - 0 oder GrundID, je nachdem, ob eine Abwesenheit geplant ist oder nicht
    IFNULL(sa.grundid,0) AS IsAbwesend_GrundID,
    IFNULL(ig.name,'') AS IsAbwesend_Grund,
    
    #IsTurAbw
    IF(ISNULL(so.TurAbw_Zeiten),0,1) AS IsTurAbw,

    #Turnusabweichung
    IFNULL(so.TurAbw_Zeiten,'') AS TurAbw_Zeiten,
    
    #TurAbw_TaetigkeitID
    IFNULL(so.TurAbw_TaetigkeitID,'') AS TurAbw_TaetigkeitID,
        
    #TurAbw_GrundID
    IFNULL(so.TurAbw_GrundID,'') AS TurAbw_GrundID,
    
    #DevRep
    IFNULL(Dev_Rep.DevRep_Zeiten,'') AS DevRep_Zeiten,
    
    #DevRep_TaetigkeitID
    IFNULL(Dev_Rep.DevRep_TaetigkeitID,'') AS DevRep_TaetigkeitID,
        
    #DevRep_GrundID
    IFNULL(Dev_Rep.DevRep_GrundID,'') AS DevRep_GrundID
    
FROM temp

#TurAbw_Zeiten
LEFT JOIN (SELECT
               MitarbeiterID,
               DATE(beginn) as Tagesdatum,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'),' - ',TIME_FORMAT(Ende, '%H:%i')) SEPARATOR ', ') as TurAbw_Zeiten,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.TaetigkeitID,CHAR) SEPARATOR ', ') as TurAbw_TaetigkeitID,
               GROUP_CONCAT(CONVERT(sollzeiten_ohneturnus.GrundID,CHAR) SEPARATOR ', ') as TurAbw_GrundID
           FROM sollzeiten_ohneturnus
           JOIN mitarbeiter ON sollzeiten_ohneturnus.mitarbeiterid=mitarbeiter.id
           JOIN taetigkeit ON sollzeiten_ohneturnus.TaetigkeitID=taetigkeit.ID
           #AND taetigkeit.FirmaID=@FirmaID
           WHERE /*GrundID=0 AND*/ sollzeiten_ohneturnus.Geloschen=0 AND (status=3 OR status=10)
           GROUP BY MitarbeiterID,DATE(Beginn)
           ) AS so ON temp.Tagesdatum=so.Tagesdatum AND temp.MitarbeiterID=so.MitarbeiterID
           
#Dev_Rep_Zeiten
LEFT JOIN (SELECT
			    EV.MitarbeiterID,
				EM1.Date_Start,
				EM1.Date_End,
				EM1.Repeat_Interval,
				GROUP_CONCAT(TIME_FORMAT(Time_Start,'%H:%i'),'-',TIME_FORMAT(Time_End,'%H:%i') ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') DevRep_Zeiten,
		        GROUP_CONCAT(CONVERT(EL.TaetigkeitID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_TaetigkeitID,
                GROUP_CONCAT(CONVERT(EL.GrundID,CHAR) ORDER BY Date_Start DESC,Time_Start ASC SEPARATOR ', ') AS DevRep_GrundID
       		FROM `sz_deviation_rep` EV
			JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
			JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
			#JOIN mitarbeiter m ON m.id=EV.MitarbeiterID #AND m.FirmaID=@FirmaID
			WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.id
			) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 ) 
			AND Dev_Rep.MitarbeiterID=temp.MitarbeiterID
			AND temp.f_name = ''
			
#Sollzeiten_Abwesend
LEFT JOIN sollzeiten_abwesend as SA 
	ON SA.MitarbeiterID = temp.MitarbeiterID
	AND temp.Tagesdatum BETWEEN DATE(SA.beginn) AND DATE(SA.ende)
	AND SA.geloschen=0 AND (SA.`Status`= 2 OR SA.`Status`= 10 OR SA.`Status`= 99)
LEFT JOIN istgrund IG ON SA.GrundID=IG.id

ORDER BY temp.MitarbeiterID,temp.Tagesdatum DESC




;



"

    ''' <summary>
    ''' Parameters in order: Firmaid, Beginn, Ende. BETWEEN includes both ends of the period. There
    ''' is no ORDER BY, so rows come in no set order.
    ''' </summary>
    Public Shared ReadOnly GetPlannerNotes As String = "


set @Firmaid=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



SELECT
    Datum,
    Value
FROM plannernotes
WHERE FirmaID=@FirmaID AND Datum BETWEEN @Beginn AND @Ende;




;



"

    ''' <summary>
    ''' Parameters in order: Firmaid, Date, Value. ON DUPLICATE KEY UPDATE only takes effect on a
    ''' primary or unique key conflict. When a row with the same key exists, Value is overwritten
    ''' and DateUpdate is set to NOW(). Without such a conflict, every call inserts a new row.
    ''' </summary>
    Public Shared ReadOnly SetPlannerNote As String = "


set @Firmaid=?;
set @Date=?;
set @Value=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###



INSERT INTO plannernotes (
    FirmaID,
    Datum,
    Value,
    DateUpdate
) 
VALUES (
    @FirmaID,
    @Date,
    @Value,
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    Value=@Value,
    DateUpdate=NOW()
;

;



"

    ''' <summary>
    ''' Parameters in order: Firmaid, Beginn, Ende. Both period ends are included. There is no ORDER
    ''' BY, so callers must not rely on the order of days or hours.
    ''' </summary>
    Public Shared ReadOnly GetSalesPerHour As String = "


set @Firmaid=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SELECT
    s.Date,
    s.Hour,
    s.Amount 
FROM salesperhour s
WHERE s.FirmaID=@FirmaID AND s.Date BETWEEN @Beginn AND @Ende;




;



"

    End Class
End Namespace
