/*
 * Holds the SQL text for the KV items of a firm. One query lists a firm's own items together with
 * shared items stored under FirmaID 0, one upserts an item with 37 settings, and one soft-deletes
 * it. The parameter order comes from the SET lines before the # comment marker. The columns of the
 * list query come back in the same order as those SET lines.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert Query-Constants
    /// Query-Methode: Query
    /// </summary>
    public static class KV
    {
        #region SQL-Query Constants KV

        public static readonly string GetKVitems = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @FirmaID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
                                Query.CRLF +

@"SELECT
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

    DRinWeeks,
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
    k.DateUpdate,
    IFNULL(n.NachtdienstType,0)
FROM kvitems k
LEFT JOIN nachtdienst n ON n.firmaid=@firmaid
WHERE (k.FirmaID=@FirmaID OR k.FirmaID=0) AND geloschen=0
ORDER BY id
;
" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Takes 37 parameters in SET order, from Id through LZ_Sa_beforeChristmas. An existing Id
        /// is overwritten, including its FirmaID, and DateUpdate is set to NOW(). geloschen is
        /// never written, so upserting an Id that DelKVitem marked keeps it hidden from GetKVitems.
        /// Adding a setting means adding it in four places: the SET list, the column list, VALUES
        /// and the update list, all in matching positions.
        /// </summary>
        public static readonly string SetKVitem = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @Id=?;" + Query.CRLF +
                                @"SET @FirmaID=?;" + Query.CRLF +
                                @"SET @Bezeichnung=?;" + Query.CRLF +
                                @"SET @KVType=?;" + Query.CRLF +
                                @"SET @NAZ_Beginn=?;" + Query.CRLF +
                                @"SET @NAZ_Ende=?;" + Query.CRLF +
                                @"SET @NAZ_SA_Beginn=?;" + Query.CRLF +
                                @"SET @NAZ_SA_Ende=?;" + Query.CRLF +
                                @"SET @NAZ_2412_Ende=?;" + Query.CRLF +
                                @"SET @NAZ_3112_Ende=?;" + Query.CRLF +
                                @"SET @NAZ_d=?;" + Query.CRLF +
                                @"SET @NAZ_w=?;" + Query.CRLF + Query.CRLF +

                                @"SET @DRinWeeks=?;" + Query.CRLF +
                                @"SET @maxNAZ_d_DR=?;" + Query.CRLF +
                                @"SET @maxNAZ_w_DR=?;" + Query.CRLF +
                                @"SET @maxUebertragPos_DR=?;" + Query.CRLF +
                                @"SET @maxUebertragNeg_DR=?;" + Query.CRLF +
                                @"SET @HAZ_d=?;" + Query.CRLF +
                                @"SET @HAZ_w=?;" + Query.CRLF +
                                @"SET @MaxHAZab_d_DR=?;" + Query.CRLF +
                                @"SET @MaxHAZab_w_DR=?;" + Query.CRLF +
                                @"SET @HAZab_w=?;" + Query.CRLF + Query.CRLF +

                                @"SET @minPause_1hWV=?;" + Query.CRLF + Query.CRLF +

                                @"SET @UeZ=?;" + Query.CRLF +
                                @"SET @UeZ_20bis6_SoFT=?;" + Query.CRLF + Query.CRLF +

                                @"SET @LZ_VM_Beginn=?;" + Query.CRLF +
                                @"SET @LZ_VM_Ende=?;" + Query.CRLF +
                                @"SET @LZ_VM=?;" + Query.CRLF +
                                @"SET @LZ_NM_Beginn=?;" + Query.CRLF +
                                @"SET @LZ_NM_Ende=?;" + Query.CRLF +
                                @"SET @LZ_NM=?;" + Query.CRLF +
                                @"SET @LZ_20bis6_SoFT=?;" + Query.CRLF +
                                @"SET @LZ_8Dec=?;" + Query.CRLF +
                                @"SET @LZ_Sa_NM_Beginn=?;" + Query.CRLF +
                                @"SET @LZ_Sa_NM_Ende=?;" + Query.CRLF +
                                @"SET @LZ_Sa_NM=?;" + Query.CRLF +
                                @"    " + Query.CRLF +
                                @"SET @LZ_Sa_beforeChristmas=?;" +Query.CRLF + Query.CRLF +
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF +@"
" + Query.CRLF +
@"INSERT INTO kvitems (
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

    DRinWeeks,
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

    @DRinWeeks,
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

    DRinWeeks=@DRinWeeks,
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
;" + Query.CRLF + Query.CRLF + @"        ";
        public static readonly string DelKVitem = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @Id=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"UPDATE kvitems
SET geloschen=2,DateUpdate=NOW()
WHERE ID=@ID;" + Query.CRLF +Query.CRLF + @"        ";
        #endregion
    }
}
