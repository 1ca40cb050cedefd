namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Class Terminal
    /// </summary>
    public static class Terminal
    {
        /// <summary>
        /// The get ISTZeiten between dates
        /// </summary>
        public static readonly string GetISTZeitenBetweenDates = @"

set @MitarbeiterID=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, 
    MitarbeiterID, 
    LZ50,
    LZ75,
    LZ100,
    IstZeit, 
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

        ";
        /// <summary>
        /// Removes ISTZeiten between dates
        /// </summary>
        public static readonly string DelISTZeitenBetweenDates = @"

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

        ";
        /// <summary>
        /// The get ISTZeiten between dates company
        /// </summary>
        public static readonly string GetISTZeitenBetweenDatesCompany = @"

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
	IstZeit, 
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

        ";
        /// <summary>
        /// The set turnus closed
        /// </summary>
        public static readonly string SetTurnusClosed = @"

set @TurnusID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE turnus 
SET Abgeschlossen=1 
WHERE id=@TurnusID;

;

        ";
        /// <summary>
        /// The get IST grund list without full day
        /// </summary>
        public static readonly string GetISTGrundListWithoutFullDay = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, Name, Ist_ISTZeit, visible FROM istgrund 
WHERE (firmaID=@FirmaID OR firmaID=0) AND Ganztagsgrund=0 AND NichtinDropDown=0;

        ";
        /// <summary>
        /// The get IST grund list
        /// </summary>
        public static readonly string GetISTGrundList = @"

set @FirmaID=?;
set @ShowInvisible=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID, Name, Ist_ISTZeit, visible FROM istgrund 
WHERE (firmaID=@FirmaID OR firmaID=0)
  AND NichtinDropDown=0
  AND (@ShowInvisible=1 OR (@ShowInvisible=0 AND visible=1))
ORDER BY Name;

        ";
        /// <summary>
        /// The get IST grund from zeichen
        /// </summary>
        public static readonly string GetISTGrundFromZeichen = @"

set @FirmaID=?;
set @Zeichen=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT ID FROM istgrund WHERE firmaID=@FirmaID AND Zeichen=@Zeichen;

        ";
        /// <summary>
        /// The get ist by job count
        /// </summary>
        public static readonly string GetIstByJob_Count = @"

set @JobID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT COUNT(ID)
FROM istzeiten
WHERE taetigkeitid=@JobID;

        ";
        /// <summary>
        /// The get zeitterminal v2
        /// </summary>
        public static readonly string GetZeitterminalV2 = @"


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
    (MOD(FLOOR((DATEDIFF(Tagesdatum,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1) AS t_TurnusWoche,
    #Turnustag 
    MOD(DAYOFWEEK(Tagesdatum) +5,7)+1 AS t_Turnustag,
    
    #KVItem
    IFNULL(k.Id ,0) AS KVItem,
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
    
    temp.KVItem
      	        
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
				
			FROM `sz_Deviation_rep` EV
			JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
			JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
            WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End 
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 )
            AND temp.f_name = ''


WHERE t_TurnusID IS NOT NULL
GROUP BY temp.tagesdatum
ORDER BY Tagesdatum DESC;


        ";
        /// <summary>
        /// The set IST zeit manually
        /// </summary>
        public static readonly string SetISTZeit_Manually = @"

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

        ";
        /// <summary>
        /// The set IST zeit from tur abw on day
        /// </summary>
        public static readonly string SetISTZeit_FromTurAbw_OnDay = @"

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

        ";
        /// <summary>
        /// The get soll soll abw on day
        /// </summary>
        public static readonly string Get_Soll_SollAbw_OnDay = @"

set @MitarbeiterID=?;
set @CurrentDate=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


/*Turnus*/
SET @TurnusID=0;
SET @Turnustag=0;
SET @Turnuswoche_WithOut_Calc=0;
SET @Day243112=TIME('12:00:00');
SELECT
    t.id,
    MOD(DAYOFWEEK(@CurrentDate) +5,7)+1,
    (MOD(FLOOR((DATEDIFF(@CurrentDate,t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1),
    k.NAZ_2412_Ende
INTO
    @TurnusID,
    @Turnustag,
    @Turnuswoche_WithOut_Calc,
    @Day243112
FROM turnus AS t
LEFT JOIN kvitems AS k ON t.kvitem=k.id
WHERE MitarbeiterID=@MitarbeiterID AND Beginn <= @CurrentDate ORDER BY beginn desc LIMIT 1;

SET @Day243112=IFNULL(@Day243112,TIME('12:00:00'));

SELECT
	temp.Tagesdatum,
	
	IFNULL(kv.KVitem,0) AS KVItem,
	
	#Turnuszeiten
	IFNULL(
		IF(temp.f_name='',
			IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
			  #Wenn 24. oder 31.12.
			  (SELECT
			      GROUP_CONCAT(CONCAT(TIME_FORMAT(tmpt.Beginn, '%H:%i'),' - ',TIME_FORMAT(IF(TIME(tmpt.Ende)>@Day243112,@Day243112,TIME(tmpt.Ende)), '%H:%i')) ORDER BY tmpt.Beginn SEPARATOR ', ')
			  FROM turnustag AS tmpt
			  WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
			  #Entfernt Nachmittage vom 24. und 31.12.
			  AND TIME(tmpt.Beginn)<@Day243112
			  LIMIT 1)
			  ,/*ELSE*/
			  #Wenn NICHT 24. oder 31.12.
			  t.Turnuszeit
			) 
			,/*ELSE*/ #Wenn Feiertag 
			''
		)
	,'') AS Turnuszeiten,
	
	#TurnusTaetigkeitID
	IFNULL(
	  IF(temp.f_name='',
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.TaetigkeitID,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.TurnusTaetigkeitID
	      ) 
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS TurnusTaetigkeitID,
	
	#SollSum
	IFNULL(
	  IF(temp.f_name='',
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	              GROUP_CONCAT((CONVERT(
	                           TIMESTAMPDIFF(MINUTE,
	                                          CONCAT(temp.tagesdatum,' ',tmpt.Beginn),
	                                          CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day243112,
	                                                                         @Day243112,
	                                                                         TIME(tmpt.Ende)
	                                                                         )
	                                                )
	                                         ) /60
	                          ,CHAR)) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.SollSum
	      ) 
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS SollSum,
	
	#LZ50
	IFNULL(
	  IF(temp.f_name='',
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ50,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.cLZ50
	      ) 
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ50,
	
	#LZ75
	IFNULL(
	  IF(temp.f_name='',
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ75,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.cLZ75
	      ) 
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ75,
	
	#LZ100
	IFNULL(
	  IF(temp.f_name='',
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	                  GROUP_CONCAT(CONVERT(tmpt.LZ100,CHAR) ORDER BY tmpt.Beginn SEPARATOR ';')
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.cLZ100
	      ) 
	      ,/*ELSE*/ #Wenn Feiertag 
	      ''
	  )
	,'') AS LZ100,
	
	#SollArbeitszeit_SumTag
	IFNULL(REPLACE(CONVERT(
	  IF(temp.f_name='',          
	      IF(MONTH(temp.tagesdatum)=12 AND (DAY(temp.tagesdatum)=24 OR DAY(temp.tagesdatum)=31),
	          #Wenn 24. oder 31.12.
	          (SELECT
	              ROUND(SUM(TIMESTAMPDIFF(MINUTE,CONCAT(temp.tagesdatum,' ',tmpt.Beginn),CONCAT(temp.tagesdatum,' ', IF(TIME(tmpt.Ende)>@Day243112,@Day243112,TIME(tmpt.Ende))))/60),2)
	          FROM turnustag AS tmpt
	          WHERE tmpt.TurnusID=temp.TurnusID AND tmpt.tag=temp.Turnustag AND tmpt.turnuswoche=temp.TurnusWoche
	          #Entfernt Nachmittage vom 24. und 31.12.
	          AND TIME(tmpt.Beginn)<@Day243112
	          LIMIT 1)
	          ,/*ELSE*/
	          #Wenn NICHT 24. oder 31.12.
	          t.SollArbeitszeit_SumTag
	      )           
	      ,/*ELSE*/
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
       			FROM `sz_Deviation_rep` EV
			JOIN `sz_Deviation_rep_meta` EM1 ON EM1.`sz_Deviation_repid` = EV.`id`
			JOIN `sz_Deviation_rep_Lines`EL ON EV.id=EL.sz_Deviation_repid
			LEFT JOIN istgrund ig ON ig.id=EL.grundid
            WHERE EV.MitarbeiterID=@MitarbeiterID AND EV.geloschen=0 AND (EV.Status=3 OR EV.Status=10)
			GROUP BY EV.ID
            ORDER BY EM1.Date_Start DESC
            ) AS Dev_Rep ON temp.Tagesdatum BETWEEN Dev_Rep.Date_Start AND Dev_Rep.Date_End
			AND (DATEDIFF(temp.Tagesdatum,Dev_Rep.Date_Start) % Dev_Rep.repeat_interval = 0 ) 

#Nachtdienst
LEFT JOIN nachtdienst_dienste ndd ON ndd.mitarbeiterid=@mitarbeiterid AND datum=@CurrentDate
;






        ";
        /// <summary>
        /// The set echtzeit buchung
        /// </summary>
        public static readonly string SetEchtzeitBuchung = @"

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


        ";
        /// <summary>
        /// The delete echtzeit buchung
        /// </summary>
        public static readonly string DelEchtzeitBuchung = @"

SET @ID=?;
SET @Status=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE istzeiten_imp SET Status=@Status WHERE id=@ID;
DELETE FROM istzeiten_imp WHERE id=@ID;

;


        ";
        /// <summary>
        /// The get last ko ge
        /// </summary>
        public static readonly string GetLastKoGe = @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    IFNULL((
        SELECT KoGe FROM istzeiten_imp
        WHERE MitarbeiterID=@MitarbeiterID AND DATE(Zeitstempel)=DATE(NOW())
        ORDER BY DateCreate DESC LIMIT 1
    ),0) AS KoGe;

;

        ";
        /// <summary>
        /// The get import archive
        /// </summary>
        public static readonly string GetImportArchive = @"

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

        ";
        /// <summary>
        /// The get import
        /// </summary>
        public static readonly string GetImport = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


SET @StdTID=IFNULL((SELECT ID FROM taetigkeit WHERE firmaid=@FirmaID AND geloschen=0 LIMIT 1),0);
#Get Deviationbounds of Realtime Checkins
SET @Dev_PreCheckIn=0, @Dev_PostCheckIn=0, @Dev_PreCheckOut=0, @Dev_PostCheckOut=0;
SELECT
    Deviation_PreCheckIn,
    Deviation_PostCheckIn,
    Deviation_PreCheckOut,
    Deviation_PostCheckOut
INTO
    @Dev_PreCheckIn,
    @Dev_PostCheckIn,
    @Dev_PreCheckOut,
    @Dev_PostCheckOut
FROM firma
WHERE id=@FirmaID;
# Toleranzen werden auch beachtet, wenn kein Echtzeitterminal im ApoTimer aktiviert ist
# AND IsEchtzeit=1;

SELECT 
    izKo.ID AS KoID,
    izGe.ID AS GeID,
    m.id AS MAID,
    m.Nachname,
    m.Vorname,
    DATE(izKo.Zeitstempel) AS Datum,
    TIME_FORMAT(izKo.Zeitstempel,'%H:%i') AS Kommt,
    TIME_FORMAT(IFNULL(ttb.Beginn,izKo.Zeitstempel),'%H:%i') AS Beginn,
    IF(ISNULL(ttb.Beginn),0,1) AS Sts_Beginn,
    TIME_FORMAT(izGe.Zeitstempel,'%H:%i') AS Geht,
    TIME_FORMAT(IFNULL(tte.Ende,izGe.Zeitstempel),'%H:%i') AS Ende,
    IF(ISNULL(tte.Ende),0,1) AS Sts_Ende,
    
    TRUNCATE(TIME_TO_SEC(TIMEDIFF(
        IFNULL(tte.Ende,TIME(izGe.Zeitstempel)),
        IFNULL(ttb.Beginn,TIME(izKo.Zeitstempel))
    ))/60/60,4) AS SZ, 
    IFNULL(t.KVItem,0) as KVItem,
    
    IFNULL(ttb.TaetigkeitID,IFNULL(tte.TaetigkeitID,IFNULL(m.TaetigkeitID,@StdTID))) as TaetigkeitID,
    '' AS Taetigkeit,
    1 AS Importieren
FROM istzeiten_imp AS izGe
JOIN istzeiten_imp AS izKo ON izGe.BrotherID=izKo.ID
JOIN mitarbeiter   AS m   ON m.ID=izGe.MitarbeiterID

##### TURNUS HOLEN
LEFT JOIN turnus AS t ON  t.MitarbeiterID =izGe.MitarbeiterID
                      AND DATE(izGe.Zeitstempel) BETWEEN t.Beginn AND IFNULL(t.Ende,izGe.Zeitstempel) #needed if Ende ISNULL

#Weist der Buchung die gültige Beginnzeit zu
LEFT JOIN turnustag as ttb ON ttb.turnusid    = t.id
                          AND ttb.TurnusWoche = (MOD(FLOOR((DATEDIFF(DATE(izGe.Zeitstempel),t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1)
                          AND ttb.Tag         = (MOD(DAYOFWEEK(DATE(izKo.Zeitstempel)) +5,7)+1)
                          AND TIME(izKo.Zeitstempel) BETWEEN ADDTIME(ttb.Beginn,SEC_TO_TIME(-@Dev_PreCheckIn*60)) AND ADDTIME(ttb.Beginn,SEC_TO_TIME(@Dev_PostCheckIn*60))
#Weist der Buchung die gültige Endezeit zu
LEFT JOIN turnustag as tte ON tte.turnusid    = t.id
                          AND tte.TurnusWoche = (MOD(FLOOR((DATEDIFF(DATE(izGe.Zeitstempel),t.Beginn) + (MOD(DAYOFWEEK(t.beginn)+5,7))) / 7),t.rythmus)+1)
                          AND tte.Tag         = (MOD(DAYOFWEEK(DATE(izGe.Zeitstempel)) +5,7)+1)
                          AND TIME(izGe.Zeitstempel) BETWEEN ADDTIME(tte.Ende,SEC_TO_TIME(-@Dev_PreCheckOut*60)) AND ADDTIME(tte.Ende,SEC_TO_TIME(@Dev_PostCheckOut*60))
##### TURNUS HOLEN ENDE

WHERE izGe.KoGe=2
  AND m.FirmaID=@FirmaID
ORDER BY izKo.Zeitstempel DESC,m.Nachname


;

        ";
        /// <summary>
        /// The get anomalies
        /// </summary>
        public static readonly string GetAnomalies = @"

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
        ";
        /// <summary>
        /// The get unallocated
        /// </summary>
        public static readonly string GetUnallocated = @"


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
LEFT JOIN (SELECT iz2.ID FROM istzeiten_imp AS iz JOIN istzeiten_imp AS iz2 ON iz.BrotherID=iz2.id WHERE iz2.Firmatoken=@Firmatoken
           UNION
           SELECT ID FROM istzeiten_imp WHERE firmatoken=@firmatoken AND BrotherID>0
          ) ma ON ma.ID=iz.ID 
WHERE Status>=90 AND ma.id IS NULL
  AND (m.FirmaID=@FirmaID OR (iz.FirmaToken=@FirmaToken AND LENGTH(iz.FirmaToken)>0))
ORDER BY iz.Zeitstempel DESC,ExterneMAID;

;


        ";
    }
}
