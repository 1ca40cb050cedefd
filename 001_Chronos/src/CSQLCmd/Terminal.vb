Namespace CSQLCmd
Friend Class Terminal

   ''' <summary>
   ''' Get IST-Zeiten between dates
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten
   ''' </remarks>
   Public Shared ReadOnly GetISTZeitenBetweenDates As String = "

set @MitarbeiterID=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, 
    MitarbeiterID, 
    LZ50,
    LZ75,
    LZ100,
#PayoutLZ,
    IstZeit, 
    Kommt, 
    Geht, 
    Beginn, 
    Ende, 
    TaetigkeitID, 
    MABestaetigt, 
    ChefBestaetigt, 
    GrundID, 
    Status 

FROM istzeiten 
WHERE MitarbeiterID=@MitarbeiterID AND Beginn BETWEEN @Beginn_Start AND @Beginn_Ende 
ORDER BY beginn ASC;

        "

   ''' <summary>
   ''' Del IST-Zeiten between dates
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten, istzeiten_log
   ''' </remarks>
   Public Shared ReadOnly DelISTZeitenBetweenDates As String = "

set @MitarbeiterID=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;
set @Bearbeiter=?;
set @Aktion=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


/*COPY INTO LOG*/
INSERT INTO istzeiten_log (
    MitarbeiterID,
    LZ50,
    LZ75,
    LZ100,
    IstZeit,
    Kommt,
    Beginn,
    Geht,
    Ende,
    TaetigkeitID,
    MABestaetigt,
    ChefBestaetigt,
    GrundID,
    Status,
    Bearbeiter,
    Aktion,
    DateCreate
)
SELECT
    MitarbeiterID,
    LZ50,
    LZ75,
    LZ100,
    IstZeit,
    Kommt,
    Beginn,
    Geht,
    Ende,
    TaetigkeitID,
    MABestaetigt,
    ChefBestaetigt,
    GrundID,
    Status,
    @Bearbeiter,
    @Aktion,
    NOW()
FROM istzeiten 
WHERE MitarbeiterID=@MitarbeiterID
    AND Beginn BETWEEN @Beginn_Start AND @Beginn_Ende;

/*DELETE*/
DELETE FROM istzeiten 
WHERE MitarbeiterID=@MitarbeiterID
      AND Beginn BETWEEN @Beginn_Start AND @Beginn_Ende;

        "

   ''' <summary>
   ''' Get IST-Zeiten between dates and company
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten, mitarbeiter
   ''' </remarks>
   Public Shared ReadOnly GetISTZeitenBetweenDatesCompany As String = "

set @CompanyID=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	iz.ID, 
	MitarbeiterID, 
	LZ50,
	LZ75,
	LZ100,
#PayoutLZ,
	IstZeit, 
	Kommt, 
    Geht, 
    Beginn, 
	Ende, 
	iz.TaetigkeitID, 
	MABestaetigt, 
	ChefBestaetigt, 
	GrundID, 
	Status 
FROM istzeiten iz
JOIN mitarbeiter m ON m.id=iz.mitarbeiterid
WHERE m.firmaid=@CompanyID AND Beginn BETWEEN @Beginn_Start AND @Beginn_Ende 
ORDER BY m.id, beginn ASC;

        "

   ''' <summary>
   ''' Set turnus closed
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: turnus
   ''' </remarks>
   Public Shared ReadOnly SetTurnusClosed As String = "

set @TurnusID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE turnus 
SET Abgeschlossen=1 
WHERE id=@TurnusID;

;

        "

   ''' <summary>
   ''' Get IST-Grund from Zeichen
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istgrund
   ''' </remarks>
   Public Shared ReadOnly GetISTGrundFromZeichen As String = "

set @FirmaID=?;
set @Zeichen=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID FROM istgrund WHERE firmaID=@FirmaID AND Zeichen=@Zeichen;

        "

   ''' <summary>
   ''' Get IST item count by job ID
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten
   ''' </remarks>
   Public Shared ReadOnly GetIstByJob_Count As String = "

set @JobID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM istzeiten
WHERE taetigkeitid=@JobID;

        "

   ''' <summary>
   ''' Get Zeitterminal v2
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: feiertage, istgrund, istzeiten, kvitems, mitarbeiter, nachtdienst_dienste, sollzeiten_abwesend, sollzeiten_ohneturnus, sz_deviation_rep, sz_deviation_rep_lines, sz_deviation_rep_meta, turnus, turnustag
   ''' </remarks>
   Public Shared ReadOnly GetZeitterminalV2 As String = "


set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


DROP TEMPORARY TABLE IF EXISTS temp;
#Erstelle Datumszeilen
CREATE TEMPORARY TABLE temp ENGINE=MyISAM
SELECT
    a.Tagesdatum,
        
    #Feiertag
    IFNULL(f.name,'') AS f_Name,
    
    #TurnusID
    t.id AS t_TurnusID,
    t.Beginn as t_Beginn,              
    #Turnuswoche__Without_Calc
    TURNUSWOCHE(t.Beginn,t.Rythmus,Tagesdatum) AS t_TurnusWoche,
    #Turnustag 
    TURNUSTAG(Tagesdatum) AS t_Turnustag,
    
    #KVItem
    IFNULL(k.Id ,0) AS KVItem,
    IFNULL(k.NAZ_2412_Ende,TIME('12:00:00')) AS Day2412,
    IFNULL(k.NAZ_3112_Ende,TIME('12:00:00')) AS Day3112
FROM (
    SELECT DATE(@Beginn) + INTERVAL (a.a + (10 * b.a) + (100 * c.a) + (1000 * d.a)) DAY AS Tagesdatum
    FROM (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS a
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS b
    CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 union all SELECT 5 union all SELECT 6 union all SELECT 7 union all SELECT 8 union all SELECT 9) AS c
	CROSS JOIN (SELECT 0 AS a union all SELECT 1 union all SELECT 2 union all SELECT 3 union all SELECT 4 ) AS d
) a
LEFT JOIN mitarbeiter as m ON m.id=@MitarbeiterID
LEFT JOIN turnus as t ON t.MitarbeiterID=@MitarbeiterID AND IF(m.Austrittsdatum=DATE('1900-01-01'),a.Tagesdatum,m.Austrittsdatum)>=a.Tagesdatum
     AND t.id= (SELECT id FROM turnus 
                           WHERE mitarbeiterid=@MitarbeiterID AND Beginn<=a.Tagesdatum 
                           ORDER BY beginn DESC, id DESC LIMIT 1)
LEFT JOIN kvitems AS k ON t.kvitem=k.id
LEFT JOIN feiertage AS f ON a.tagesdatum=f.Datum
WHERE a.Tagesdatum <= DATE(@Ende) 
/*ORDER BY a.tagesdatum*/;

#Hole Turnusinformationen für Mitarbeiter

SELECT 
   temp.Tagesdatum,
   
   #TurnusID
   IFNULL(temp.t_TurnusID,0) AS TurnusID,
   
   #Turnus_Beginn
   IFNULL(temp.t_beginn,DATE('1900-01-01')) AS Turnus_Beginn,
     
    #Turnus Ende          
   IFNULL(IFNULL((SELECT DATE_ADD(tu.beginn, INTERVAL -1 DAY)
      FROM turnus as tu where tu.beginn>temp.t_beginn AND tu.mitarbeiterID=@MitarbeiterID 
      ORDER BY tu.beginn ASC LIMIT 1),DATE_ADD(temp.t_beginn,INTERVAL 50 YEAR)),DATE('1900-01-01')) as Turnus_Ende,
    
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
    
   #Abwesenheitname
   IFNULL(ig.name,'') AS IsAbwesend,
    
   #TurAbw_Zeiten    
   IFNULL(so.TurAbw_Zeiten,'') AS TurAbw_Zeiten,

   #ISTZeiten
   IFNULL(iz.ISTZeiten,'') AS ISTZeiten,
    
   #Dev_Rep_Zeiten
   IFNULL(Dev_Rep.Zeiten,'') AS Dev_Rep_Zeiten,
	
   #Feiertagname
   IFNULL(temp.f_name,'') AS Feiertagname,
    
   temp.KVItem,

	IF(ISNULL(nd.Id),0,1) IsNachtdienst 	        
FROM temp

#Abwesenheiten
LEFT JOIN (SELECT
               s1.grundid,
               s1.Beginn,
               s1.Ende,
               s1.MitarbeiterID,
               s1.Status,
               s1.geloschen
           FROM sollzeiten_abwesend AS s1
           WHERE s1.mitarbeiterid=@MitarbeiterID
           ORDER BY s1.Beginn DESC
           ) AS sa ON temp.Tagesdatum BETWEEN DATE(sa.Beginn) AND DATE(sa.Ende) AND @MitarbeiterID=sa.MitarbeiterID AND (sa.Status=2 OR sa.Status=10 OR sa.Status=99) AND sa.geloschen=0 /*Status 2 fuer ChefBestaetigt,10 fuer UserDelRequest Status 99 fuer UserGebucht*/
#Abwesenheitsgrund
LEFT JOIN istgrund as ig ON ig.id=sa.grundid

#TurAbw_Zeiten
LEFT JOIN (SELECT
               MitarbeiterID,
               DATE(beginn) as Tagesdatum,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'),' - ',TIME_FORMAT(Ende, '%H:%i'),IF(sollzeiten_ohneturnus.grundid=0,'',CONCAT(' (',istgrund.Zeichen,')'))) ORDER BY Beginn SEPARATOR ', ') as TurAbw_Zeiten 
           FROM sollzeiten_ohneturnus
           LEFT JOIN istgrund ON sollzeiten_ohneturnus.grundid=istgrund.id 
           WHERE MitarbeiterID=@MitarbeiterID /*AND GrundID=0*/ AND Geloschen=0 AND (status=3 OR status=10)
           GROUP BY MitarbeiterID,DATE(Beginn)
           ) AS so ON temp.Tagesdatum=so.Tagesdatum AND @MitarbeiterID=so.MitarbeiterID

#ISTZeiten
LEFT JOIN (SELECT
                 istzeiten.*,
                 GROUP_CONCAT(CONCAT(TIME_FORMAT(TIME(istzeiten.Beginn), '%H:%i'),' - ',TIME_FORMAT(TIME(istzeiten.Ende), '%H:%i'),IF(istgrund.Zeichen='OK','',CONCAT(' (',istgrund.Zeichen,')'))) ORDER BY istzeiten.Beginn SEPARATOR ', ')
                     AS ISTZeiten,
                 SUM(istzeiten.ISTZeit) AS ISTSumTag,
                 istgrund.zeichen AS ig_Zeichen
           FROM istzeiten 
           JOIN istgrund ON istzeiten.grundid=istgrund.id 
           WHERE mitarbeiterID=@mitarbeiterid AND DATE(Beginn) BETWEEN DATE(@Beginn) AND DATE(@Ende)
           GROUP BY DATE(istzeiten.Beginn))
           AS iz ON DATE(iz.beginn)=temp.tagesdatum

#Sollzeiten
LEFT JOIN (SELECT
                 t2.*,
                 GROUP_CONCAT(CONCAT(TIME_FORMAT(t2.Beginn, '%H:%i'),' - ',TIME_FORMAT(t2.Ende, '%H:%i')) ORDER BY t2.Beginn SEPARATOR ', ') AS Turnuszeit
           FROM turnus as t1
           JOIN turnustag AS t2 on t1.id=t2.turnusid
           WHERE t1.mitarbeiterid=@mitarbeiterid
           GROUP BY t2.turnusid, t2.turnuswoche,t2.tag)
           AS t ON t.tag=temp.t_turnustag AND t.turnuswoche=temp.t_turnuswoche AND t.turnusid=temp.t_turnusid

#Dev_Rep_Zeiten
LEFT JOIN (SELECT 
				EM1.Date_Start,
				EM1.Date_End,
				EM1.Repeat_Interval,
				GROUP_CONCAT(TIME_FORMAT(Time_Start,'%H:%i'),'-',TIME_FORMAT(Time_End,'%H:%i'),IF(ISNULL(ig.id),'',CONCAT(' (',ig.zeichen,')')) ORDER BY Time_Start ASC SEPARATOR ', ') Zeiten
				
			FROM `sz_deviation_rep` EV
			JOIN `sz_deviation_rep_meta` EM1 ON EM1.`sz_deviation_repid` = EV.`id`
			JOIN `sz_deviation_rep_lines`EL ON EV.id=EL.sz_deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
            WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End 
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 )
            AND temp.f_name = ''

# Nachtdienst
LEFT JOIN nachtdienst_dienste nd ON temp.Tagesdatum=nd.Datum AND nd.MitarbeiterID =@MitarbeiterId

WHERE t_TurnusID IS NOT NULL
GROUP BY temp.tagesdatum
ORDER BY Tagesdatum DESC;


        "

   ''' <summary>
   ''' set IST-Zeit manually
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten
   ''' </remarks>
   Public Shared ReadOnly SetISTZeit_Manually As String = "

set @ID=?;
set @MitarbeiterID=?;
set @LZ50=?;
set @LZ75=?;
set @LZ100=?;
set @IstZeit=?;
set @Kommt=?;
set @Beginn=?;
set @Geht=?;
set @Ende=?;
set @TaetigkeitID=?;
set @MABestaetigt=?;
set @GrundID=?;
set @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @temp=LAST_INSERT_ID(0);

INSERT INTO istzeiten (
        ID,
        mitarbeiterid,
        lz50,
        lz75,
        lz100,
        istzeit,
        kommt,
        beginn,
        geht,
        ende,

        taetigkeitid,
        mabestaetigt,
        grundid,
        status,
        dateupdate,

        datecreate
) 
VALUES (
        @ID,
        @MitarbeiterID,
        @lz50,
        @lz75,
        @lz100,
        @IstZeit,
        @Kommt,
        @Beginn,
        @Geht,
        @Ende,

        @TaetigkeitID,
        @MABestaetigt,
        @GrundID,
        @Status,
        NOW(),

        NOW()
)
ON DUPLICATE KEY UPDATE 
        id=LAST_INSERT_ID(id),
        mitarbeiterid=@mitarbeiterid,
        lz50=@lz50,
        lz75=@lz75,
        lz100=@lz100,
        IstZeit=@IstZeit,
        Kommt=@Kommt,
        Beginn=@Beginn,
        Geht=@Geht,
        Ende=@Ende,
        TaetigkeitID=@TaetigkeitID,

        MABestaetigt=@MABestaetigt,
        GrundID=@GrundID,
        Status=@Status,
        dateupdate=NOW();

SELECT LAST_INSERT_ID();

        "

   ''' <summary>
   ''' Set IST-Zeit from Turnus- / Abwesenheiten on a given day of the month
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten, sollzeiten_ohneturnus
   ''' </remarks>
   Public Shared ReadOnly SetISTZeit_FromTurAbw_OnDay As String = "

set @MitarbeiterID=?;
set @CurrentDate=?;
set @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#INSERT
INSERT INTO istzeiten (
        mitarbeiterid,
        LZ50,
        LZ75,
        LZ100,
        istzeit,
        beginn,
        ende,
        taetigkeitid,
        
        mabestaetigt,
        GrundID,
        Status,
        dateupdate,
        datecreate
) 

    SELECT
          MitarbeiterID,
          LZ50,
          LZ75,
          LZ100,
          SollArbeitszeit,
          Beginn,
          Ende,
          TaetigkeitID,
      
          MABestaetigt,
          IF(GrundID>0,GrundID,1) AS GrundID,
          CONVERT(@Status,UNSIGNED) AS Status,
          NOW() AS DateUpdate,
          NOW() AS DateCreate
      
    FROM sollzeiten_ohneturnus AS so
    WHERE DATE(Beginn)=@CurrentDate
          AND so.MitarbeiterID=@MitarbeiterID
          AND so.geloschen=0
          AND (1=1 /*Berechtigung daweil deaktiviert*/ OR so.status=3 /*ChefBestaetigt*/ OR so.status=10 /*UserDelRequest*/ )
    ORDER BY Beginn
;


/*NOT IN USE --- ON DUPLICATE KEY UPDATE 

        mitarbeiterid=@mitarbeiterid,
        IstZeit=@IstZeit,
        Beginn=@Beginn,
        Ende=@Ende,
        TaetigkeitID=@TaetigkeitID,

        MABestaetigt=@MABestaetigt,
        GrundID=@GrundID,
        Status=@Status,
        dateupdate=NOW();*/

        "

   ''' <summary>
   ''' Get Sollzeiten and Abwesenheiten
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: feiertage, istgrund, kvitems, nachtdienst_dienste, sollzeiten_ohneturnus, sz_deviation_rep, sz_deviation_rep_lines, sz_deviation_rep_meta, turnus, turnustag
   ''' </remarks>
   Public Shared ReadOnly Get_Soll_SollAbw_OnDay As String = "

set @MitarbeiterID=?;
set @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


/*Turnus*/
SET @TurnusID=0;
SET @Turnustag=0;
SET @Turnuswoche_WithOut_Calc=0;
SET @Day2412=TIME('12:00:00');
SET @Day3112=TIME('12:00:00');
SELECT
    t.id,
    TURNUSTAG(@CurrentDate),
    TURNUSWOCHE(t.Beginn,t.Rythmus,@CurrentDate),
    k.NAZ_2412_Ende,
    k.NAZ_3112_Ende
INTO
    @TurnusID,
    @Turnustag,
    @Turnuswoche_WithOut_Calc,
    @Day2412,
    @Day3112
FROM turnus AS t
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE MitarbeiterID=@MitarbeiterID AND Beginn <= @CurrentDate ORDER BY beginn desc LIMIT 1;

SET @Day2412=IFNULL(@Day2412,TIME('12:00:00'));
SET @Day3112=IFNULL(@Day3112,TIME('12:00:00'));

SELECT
	temp.Tagesdatum,
	
	IFNULL(kv.KVitem,0) AS KVItem,
	
	#Turnuszeiten
	IFNULL(
		IF(temp.f_name='',
         CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
		      #Wenn 24.12.
		      (SELECT
		          GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>@Day2412,@Day2412,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
		      FROM turnustag AS tmpt
		      WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
		      #Entfernt Nachmittage vom 24.12.
		      AND TIME(tmpt.Beginn)<@Day2412
		      LIMIT 1)
         WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
            #Wenn 31.12.
		      (SELECT
		          GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>@Day3112,@Day3112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
		      FROM turnustag AS tmpt
		      WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
		      #Entfernt Nachmittage vom 31.12.
		      AND TIME(tmpt.Beginn)<@Day3112
		      LIMIT 1)
			ELSE               
		      #Wenn NICHT 24. oder 31.12.
				t.Turnuszeit
			END
			,/*ELSE*/ #Wenn Feiertag 
			''
		)
	,'') AS Turnuszeiten,
	
	#TurnusTaetigkeitID
	IFNULL(
	  IF(temp.f_name='',
         CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
				#Wenn 24.12.
				(SELECT
					GROUP_CONCAT(CONVERT(tmpt.TaetigkeitID,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
				#Entfernt Nachmittage vom 24.12.
				AND TIME(tmpt.Beginn)<@Day2412
				LIMIT 1)
         WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
				#Wenn 31.12.
				(SELECT
					GROUP_CONCAT(CONVERT(tmpt.TaetigkeitID,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
				#Entfernt Nachmittage vom 31.12.
				AND TIME(tmpt.Beginn)<@Day3112
				LIMIT 1)
			ELSE               
	         #Wenn NICHT 24. oder 31.12.
            t.TurnusTaetigkeitID
			END
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS TurnusTaetigkeitID,
	
	#SollSum
	IFNULL(
	   IF(temp.f_name='',
         CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
	         #Wenn 24.12.
	         (SELECT
            	GROUP_CONCAT((CONVERT(
						TIMESTAMPDIFF(MINUTE,
							CONCAT(temp.tagesdatum,' ',tmpt.Beginn),
							CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day2412,
								@Day2412,
								TIME(tmpt.Ende)
								)
							)
						) /60
					,CHAR)) ORDER BY tmpt.Beginn SEPARATOR ';')
	         FROM turnustag AS tmpt
	         WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	         #Entfernt Nachmittage vom 24.12.
	         AND TIME(tmpt.Beginn)<@Day2412
	         LIMIT 1)
		   WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
	         #Wenn 31.12.
				(SELECT
					GROUP_CONCAT((CONVERT(
						TIMESTAMPDIFF(MINUTE,
							CONCAT(temp.tagesdatum,' ',tmpt.Beginn),
							CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day3112,
								@Day3112,
								TIME(tmpt.Ende)
								)
							)
						) /60
					,CHAR)) ORDER BY tmpt.Beginn SEPARATOR ';')
	         FROM turnustag AS tmpt
	         WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	         #Entfernt Nachmittage vom 31.12.
	         AND TIME(tmpt.Beginn)<@Day3112
	         LIMIT 1)
			ELSE               
		      #Wenn NICHT 24. oder 31.12.
	      	t.SollSum
	      END	         
         ,/*ELSE*/ #Wenn Feiertag 
         ''
		) 
	,'') AS SollSum,
	
	#LZ50
	IFNULL(
		IF(temp.f_name='',
			CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
	          #Wenn 24.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ50,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 31.12.
	          AND TIME(tmpt.Beginn)<@Day2412
	          LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
	          #Wenn 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ50,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 31.12.
	          AND TIME(tmpt.Beginn)<@Day3112
	          LIMIT 1)  
			ELSE               
		      #Wenn NICHT 24. oder 31.12.
	          t.cLZ50
	      END	  
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ50,
	
	#LZ75
	IFNULL(
	  IF(temp.f_name='',
			CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
	          #Wenn 24.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ75,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24.12.
	          AND TIME(tmpt.Beginn)<@Day2412
	          LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
	          #Wenn 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ75,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 31.12.
	          AND TIME(tmpt.Beginn)<@Day3112
	          LIMIT 1)
			ELSE               
				#Wenn NICHT 24. oder 31.12.
				t.cLZ75
	      END	  
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ75,
	
	#LZ100
	IFNULL(
	  IF(temp.f_name='',
			CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
	          #Wenn 24.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ100,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24.12.
	          AND TIME(tmpt.Beginn)<@Day2412
	          LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
	          #Wenn 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ100,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 31.12.
	          AND TIME(tmpt.Beginn)<@Day3112
	          LIMIT 1)
			ELSE               
				#Wenn NICHT 24. oder 31.12.
				t.cLZ100
	      END	  
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ100,
	
	#SollArbeitszeit_SumTag
	IFNULL(REPLACE(CONVERT(
	  IF(temp.f_name='',
			CASE
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=24) THEN
				#Wenn 24.12.
				(SELECT
				ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day2412,@Day2412,TIME(tmpt.Ende))))/60),2)
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
				#Entfernt Nachmittage vom 24.12.
				AND TIME(tmpt.Beginn)<@Day2412
				LIMIT 1)
			WHEN (MONTH(temp.tagesdatum)=12 AND DAY(temp.tagesdatum)=31) THEN
				#Wenn 24.12.
				(SELECT
				ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day3112,@Day3112,TIME(tmpt.Ende))))/60),2)
				FROM turnustag AS tmpt
				WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
				#Entfernt Nachmittage vom 31.12.
				AND TIME(tmpt.Beginn)<@Day3112
				LIMIT 1)
			ELSE               
				#Wenn NICHT 24. oder 31.12.
				t.SollArbeitszeit_SumTag
	      END	  
	      ,/*ELSE*/ #Wenn Feiertag
	      0
	  )
	,CHAR) ,'.',','),0) AS SollArbeitszeit_SumTag, #Ende CONVERT/REPLACE/IFNULL
	
	IFNULL(so.TurAbw_Zeiten,'') AS TurAbw_Zeiten,
	IFNULL(so.TurAbw_TaetigkeitID,'') AS TurAbw_TaetigkeitID,
	IFNULL(so.TurAbw_GrundID,0) AS TurAbw_GrundID,
	IFNULL(so.TurAbw_SollSum,0) AS TurAbw_SollSum,
	IFNULL(so.TurAbw_LZ50,0) AS TurAbw_LZ50,
	IFNULL(so.TurAbw_LZ75,0) AS TurAbw_LZ75,
	IFNULL(so.TurAbw_LZ100,0) AS TurAbw_LZ100,
	IFNULL(so.Sollarbeitszeit_SumTag,0) AS TurAbw_SollSumTag,


	#DevRep_Zeiten
	IFNULL(Dev_Rep.DevRep_Zeiten,'') AS DevRep_Zeiten,
	
	#DevRep_TaetigkeitID
	IFNULL(Dev_Rep.DevRep_TaetigkeitID,'') AS DevRep_TaetigkeitID,
	  
	#DevRep_GrundID
	IFNULL(Dev_Rep.DevRep_GrundID,'') AS DevRep_GrundID,

	#Nachtdienst
	(ISNULL(ndd.Datum)+1) MOD 2 Nachtdienst

FROM (SELECT
            DATE(@CurrentDate) AS Tagesdatum,
            CONVERT(@TurnusID,UNSIGNED) AS TurnusID,
            CONVERT(@TurnusTag,UNSIGNED) AS TurnusTag, 
            CONVERT(@Turnuswoche_WithOut_Calc,UNSIGNED) AS Turnuswoche,
            IFNULL((SELECT feiertage.Name FROM feiertage WHERE @CurrentDate=feiertage.Datum),'') AS f_Name) AS temp

#Sollzeiten
LEFT JOIN (SELECT
                 t2.*,
                 GROUP_CONCAT(CONCAT(TIME_FORMAT(t2.Beginn, '%H:%i'),' - ',TIME_FORMAT(t2.Ende, '%H:%i')) ORDER BY t2.Beginn SEPARATOR ', ') AS Turnuszeit,
                 GROUP_CONCAT(CONVERT(t2.TaetigkeitID,CHAR) ORDER BY t2.Beginn SEPARATOR ';') AS TurnusTaetigkeitID,
                 GROUP_CONCAT(CONVERT(t2.SollArbeitszeit,CHAR) ORDER BY t2.Beginn SEPARATOR ';') AS SollSum,
                 GROUP_CONCAT(CONVERT(t2.LZ50,CHAR) ORDER BY t2.Beginn SEPARATOR ';') AS cLZ50,
                 GROUP_CONCAT(CONVERT(t2.LZ75,CHAR) ORDER BY t2.Beginn SEPARATOR ';') AS cLZ75,
                 GROUP_CONCAT(CONVERT(t2.LZ100,CHAR) ORDER BY t2.Beginn SEPARATOR ';') AS cLZ100
           FROM turnus as t1
           LEFT JOIN turnustag AS t2 on t1.id=t2.turnusid
           WHERE t1.mitarbeiterid=@mitarbeiterid
           GROUP BY t2.turnusid, t2.turnuswoche,t2.tag)
           AS t ON t.tag=temp.turnustag AND t.turnuswoche=temp.turnuswoche AND t.turnusid=temp.turnusid
           
#KV
LEFT JOIN (SELECT id,KVitem FROM turnus WHERE mitarbeiterid=@Mitarbeiterid)
          AS kv ON kv.id=temp.turnusid

#TurAbw_Zeiten
LEFT JOIN (SELECT
               MitarbeiterID,
               DATE(beginn) AS Tagesdatum,
               GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'),' - ',TIME_FORMAT(Ende, '%H:%i')) ORDER BY Beginn SEPARATOR ', ') AS TurAbw_Zeiten,
               GROUP_CONCAT(CONVERT(TaetigkeitID,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_TaetigkeitID,
               GROUP_CONCAT(CONVERT(GrundID,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_GrundID,
               GROUP_CONCAT(CONVERT(SollArbeitszeit,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_SollSum,
               GROUP_CONCAT(CONVERT(LZ50,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_LZ50,
               GROUP_CONCAT(CONVERT(LZ75,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_LZ75,
               GROUP_CONCAT(CONVERT(LZ100,CHAR) ORDER BY Beginn SEPARATOR ';') AS TurAbw_LZ100,
               Sollarbeitszeit_SumTag
           FROM sollzeiten_ohneturnus
           WHERE MitarbeiterID=@MitarbeiterID /*AND GrundID=0*/ AND Geloschen=0 AND (status=3 OR status=10)
           GROUP BY MitarbeiterID,DATE(Beginn)
           ) AS so ON temp.Tagesdatum=so.Tagesdatum AND @MitarbeiterID=so.MitarbeiterID

#DevRep_Zeiten
#Deviation_Rep
LEFT JOIN (SELECT 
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
            WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 ) 

#Nachtdienst
LEFT JOIN nachtdienst_dienste ndd ON ndd.mitarbeiterid=@mitarbeiterid AND datum=@CurrentDate
;





        "

   ''' <summary>
   ''' Set IST-Zeit from Echtzeit-Buchung
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp
   ''' </remarks>
   Public Shared ReadOnly SetEchtzeitBuchung As String = "

SET @MitarbeiterID=?;
SET @Zeitstempel=?;
SET @KoGe=?;
SET @GrundID=?;
SET @Hostname=?;
SET @LocalIP=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#INSERT
INSERT INTO istzeiten_imp (
        MitarbeiterID,
        Zeitstempel,
        KoGe,
        GrundID,
        Hostname,
        LocalIP
) 
VALUES
(
        @MitarbeiterID,
        @Zeitstempel,
        @KoGe,
        @GrundID,
        @Hostname,
        @LocalIP
)

;


        "

   ''' <summary>
   ''' Set IST-Zeit from External-Echtzeit-Buchung
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp
   ''' </remarks>
   Public Shared ReadOnly SetExtEchtzeitBuchung As String = "

SET @FirmaToken=?;
SET @ExtMitarbeiterID=?;
SET @Zeitstempel=?;
SET @KoGe=?;
SET @GrundID=?;
SET @Hostname=?;
SET @LocalIP=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#INSERT
INSERT INTO istzeiten_imp (
        FirmaToken,
        ExterneMAID,
        Zeitstempel,
        KoGe,
        GrundID,
        Hostname,
        LocalIP
) 
VALUES
(
        @FirmaToken,
        @ExtMitarbeiterID,
        @Zeitstempel,
        @KoGe,
        @GrundID,
        @Hostname,
        @LocalIP
)

;


        "

   ''' <summary>
   ''' Del Echtzeit-Buchung
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp
   ''' </remarks>
   Public Shared ReadOnly DelEchtzeitBuchung As String = "

SET @ID=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE istzeiten_imp SET Status=@Status WHERE id=@ID;
DELETE FROM istzeiten_imp WHERE id=@ID;

;


        "

   ''' <summary>
   ''' Get last KoGe
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp
   ''' </remarks>
   Public Shared ReadOnly GetLastKoGe As String = "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    IFNULL((
        SELECT KoGe FROM istzeiten_imp
        WHERE MitarbeiterID=@MitarbeiterID AND DATE(Zeitstempel)=DATE(NOW())
        ORDER BY DateCreate DESC LIMIT 1
    ),0) AS KoGe;

;

        "

   ''' <summary>
   ''' Get Import-Archive
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: firma, istzeiten_imp_log
   ''' </remarks>
   Public Shared ReadOnly GetImportArchive As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @FirmaToken='';
SELECT Token INTO @FirmaToken FROM firma WHERE id=@FirmaID LIMIT 1;

SELECT
    id,
	MitarbeiterID,
	Zeitstempel
FROM istzeiten_imp_log
WHERE MitarbeiterID>0 AND @FirmaToken<>'' AND FirmaToken=@FirmaToken
ORDER BY MitarbeiterID ASC, Zeitstempel DESC

;
"

   ''' <summary>
   ''' Restore import-archive
   ''' </summary>
   ''' <remarks>
   ''' Stored procedure: sp_RestoreIstZeiten_Imp
   ''' </remarks>
   Public Shared ReadOnly RestoreImportArchive As String = "

SET @UserId=?;
SET @Beginn=?;
SET @Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

CALL `sp_RestoreIstZeiten_Imp`(@UserId, @Beginn, @Ende);

"

   ''' <summary>
   ''' Get attendances of today
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp, mitarbeiter
   ''' </remarks>
   Public Shared ReadOnly GetTodaysBookings As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	i.MitarbeiterID UserId,
	COUNT(i.Zeitstempel) MOD 2 Anwesend 
FROM istzeiten_imp i
JOIN mitarbeiter m ON i.MitarbeiterID = m.id
WHERE i.MitarbeiterID > 0
	AND i.Zeitstempel > CURDATE()
	AND m.FirmaID = @FirmaId
GROUP BY i.MitarbeiterID,DATE(i.Zeitstempel)

;

        "

   ''' <summary>
   ''' Get Import
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp, mitarbeiter, taetigkeit
   ''' </remarks>
   Public Shared ReadOnly GetImport As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @StdTID=IFNULL((SELECT ID FROM taetigkeit WHERE firmaid=@FirmaID AND geloschen=0 LIMIT 1),0);

SELECT 
    izKo.ID AS KoId,
    izGe.ID AS GeId,
    m.id AS UserId,
    m.Nachname,
    m.Vorname,
    m.TaetigkeitID StdTaetigkeitId,
    DATE(izKo.Zeitstempel) AS Datum,
    TIME_FORMAT(izKo.Zeitstempel,'%H:%i') AS Kommt,
    TIME_FORMAT(izKo.Zeitstempel,'%H:%i') AS Beginn,
    TIME_FORMAT(izGe.Zeitstempel,'%H:%i') AS Geht,
    TIME_FORMAT(izGe.Zeitstempel,'%H:%i') AS Ende
FROM istzeiten_imp AS izGe
JOIN istzeiten_imp AS izKo ON izGe.BrotherID=izKo.ID
JOIN mitarbeiter   AS m    ON m.ID=izGe.MitarbeiterID
WHERE izGe.KoGe=2
  AND m.FirmaID=@FirmaID
ORDER BY izKo.Zeitstempel DESC,m.Nachname
;

        "

   ''' <summary>
   ''' Get Anomalies
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp, mitarbeiter
   ''' </remarks>
   Public Shared ReadOnly GetAnomalies As String = "

#ANOMALIES

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#We do a RIGHT AND LEFT OUTER JOIN AND ELEMINATE MATCHES

SELECT
	IF(iz.KoGe<2,iz.ID,0) as KoID,
	IF(iz.KoGe<2,0,iz.ID) as GeID,
	IFNULL(iz.m_id,0) AS UID,
	IFNULL(iz.Nachname,'') AS Nachname,
	IFNULL(iz.Vorname,'') AS Vorname,
	DATE(iz.Zeitstempel) AS Datum,
	IF(iz.KoGe<2,TIME_FORMAT(iz.Zeitstempel,'%H:%i'),'') AS Kommt,
	IF(iz.KoGe<2,'',TIME_FORMAT(iz.Zeitstempel,'%H:%i')) AS Geht, 
	iz.KoGe,
	iz.Status,
	'' AS StatusFull
FROM (
	SELECT
			iz.Id,
			iz.KoGe,
			iz.Zeitstempel,
			iz.`Status`,
			iz.BrotherID,
			iz.MitarbeiterID,
			m.Id m_Id,
			m.Nachname,
			m.Vorname
    FROM istzeiten_imp iz
	JOIN mitarbeiter m ON iz.mitarbeiterid=m.id
	WHERE m.firmaid=@FirmaID
) iz
LEFT JOIN (
	SELECT
		iz.Id,iz.BrotherID
	FROM istzeiten_imp iz
	JOIN mitarbeiter m ON iz.mitarbeiterid=m.id
	WHERE m.firmaid=@FirmaID
) izGe ON iz.id=izGe.BrotherID 
LEFT JOIN (
	SELECT
		iz.Id,iz.BrotherID
	FROM istzeiten_imp iz
	JOIN mitarbeiter m ON iz.mitarbeiterid=m.id
	WHERE m.firmaid=@FirmaID
) izKo ON iz.BrotherID=izKo.Id 
#GetAnomalies
WHERE izKo.id IS NULL AND izGe.id IS NULL
;
        "

   ''' <summary>
   ''' Get Unallocated
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: firma, istzeiten_imp, mitarbeiter
   ''' </remarks>
   Public Shared ReadOnly GetUnallocated As String = "


SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @FirmaToken=IFNULL((SELECT Token FROM firma WHERE ID=@FirmaID),'');

SELECT 
    iz.id,
    iz.ExterneMAID,
    iz.MitarbeiterID,
    iz.Zeitstempel,
    iz.KoGe,
    iz.Status
FROM istzeiten_imp AS iz
LEFT JOIN mitarbeiter AS m ON m.id=iz.MitarbeiterID
/* 
    LEFT JOIN (SELECT iz2.ID FROM istzeiten_imp AS iz JOIN istzeiten_imp AS iz2 ON iz.BrotherID=iz2.id WHERE iz2.Firmatoken=@Firmatoken
               UNION
               SELECT ID FROM istzeiten_imp WHERE firmatoken=@firmatoken AND BrotherID>0
              ) ma ON ma.ID=iz.ID
*/
WHERE Status>=90 # AND ma.id IS NULL
  AND (m.FirmaID=@FirmaID OR (iz.FirmaToken=@FirmaToken AND LENGTH(iz.FirmaToken)>0))
ORDER BY iz.Zeitstempel DESC,ExterneMAID;

;


        "

   ''' <summary>
   ''' Get book-whole-day list
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: firma, funktion, istzeiten_imp, mitarbeiter
   ''' </remarks>
   Public Shared ReadOnly GetBookWholeDayList As String = "

SET @CompanyID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	i.MitarbeiterID,
	m.Nachname,
	m.Vorname,
	IFNULL(m.FunktionID,0) FunktionId,
	fu.name Funktionname,
	DATE(i.Zeitstempel),
    m.AustrittsDatum Austritt
FROM istzeiten_imp i
JOIN mitarbeiter m ON i.MitarbeiterID =m.id
LEFT JOIN funktion fu ON m.funktionid=fu.id
JOIN firma f ON m.FirmaID=f.id AND f.Token=i.FirmaToken 
WHERE f.id=@CompanyID
GROUP BY MitarbeiterID,DATE(Zeitstempel)
ORDER BY i.MitarbeiterID,DATE(i.Zeitstempel)

;


        "

   ''' <summary>
   ''' Delete Echtzeit-Buchungen on a given date
   ''' </summary>
   ''' <remarks>
   ''' Tables involved: istzeiten_imp
   ''' </remarks>
   Public Shared ReadOnly DelEchtzeitBuchungenOnDate As String = "

SET @UserID=?;
SET @Date=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE istzeiten_imp SET Status=@Status 
WHERE MitarbeiterID=@UserID AND DATE(Zeitstempel)=@Date;

DELETE FROM istzeiten_imp 
WHERE MitarbeiterID=@UserID AND DATE(Zeitstempel)=@Date;



        "

End Class
End Namespace
