/*
 * Holds the SQL command texts for duty-roster data as static strings: rotation patterns per
 * company group, a day-by-day plan per company, a single-day plan for mobile display, one
 * employee's deviations and absences over a date range, and reading and writing planner notes.
 * Each text opens with `set @name=?;` lines, so the caller must bind positional parameters in
 * exactly that order. The range-based plans first build one row per date and then left-join
 * rotations, deviations and absences onto each date. Two of them create a session temporary table
 * named temp and drop any earlier one first, so they can run one after another on the same
 * connection.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Contains only static readonly string fields, set once when the type is initialized; nothing
    /// in it opens a connection or runs the SQL.
    /// </summary>
    public static class Dienstplan
    {
        private static void Main()
        {
        }

        public static readonly string GetTurnusInformation =
        @"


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
  AND (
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


";






        public static readonly string GetDienstplanV2 =
        @"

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
            IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
                #Wenn 24. oder 31.12.
                (SELECT
                    GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day243112,temp.Day243112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
                FROM turnustag AS tmpt
                WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
                #Entfernt Nachmittage vom 24. und 31.12.
                AND TIME(tmpt.Beginn)<temp.Day243112
                LIMIT 1)
                ,/*ELSE*/
                #Wenn NICHT 24. oder 31.12.
                t.Sollzeiten
            ) 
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
LEFT JOIN ISTgrund AS ig ON sa.GrundID=ig.id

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
       		FROM `sz_Deviation_rep` EV
			JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
			JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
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




";





        public static readonly string GetDienstplanV2_MOBIL =
        @"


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
            IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
                #Wenn 24. oder 31.12.
                (SELECT
                    GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>temp.Day243112,temp.Day243112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
                FROM turnustag AS tmpt
                WHERE tmpt.TurnusID=t_TurnusID AND tmpt.tag=t_Turnustag AND tmpt.turnuswoche=t_TurnusWoche
                #Entfernt Nachmittage vom 24. und 31.12.
                AND TIME(tmpt.Beginn)<temp.Day243112
                LIMIT 1)
                ,/*ELSE*/
                #Wenn NICHT 24. oder 31.12.
                t.Sollzeiten
            ) 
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
		(MOD(FLOOR((DATEDIFF(Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1) AS t_TurnusWoche,
		#Turnustag 
		MOD(DAYOFWEEK(Tagesdatum) +5,7)+1 AS t_Turnustag,
		
		#KVItem
		IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day243112 
	FROM (SELECT @Date Tagesdatum) a
	CROSS JOIN (SELECT ID as MitarbeiterID,FunktionID,Nachname,Vorname,Austrittsdatum FROM mitarbeiter WHERE FirmaID=@FIrmaID AND mitarbeiter.geloschen=0
							AND @Date BETWEEN EintrittsDatum AND IF(AustrittsDatum=DATE('1900-01-01'),@Date,AustrittsDatum)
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
LEFT JOIN ISTgrund AS ig ON sa.GrundID=ig.id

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
       		FROM `sz_Deviation_rep` EV
			JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
			JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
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




";







        public static readonly string DienstplanV2_CompGroupTasks =
        @"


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
       		FROM `sz_Deviation_rep` EV
			JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
			JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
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



";








        public static readonly string GetPlannerNotes =
        @"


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



";








        public static readonly string SetPlannerNote =
        @"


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



";





    }
}
