Namespace NewDT.KV
Module mdlNewDT_KV

    Function GetKVItems() As DataTable
        Dim dt As New DataTable

        With dt
            .Columns.Add("Id", GetType(Integer))
            .Columns.Add("FirmaID", GetType(Integer))
            .Columns.Add("Bezeichnung", GetType(String))
            .Columns.Add("KVType", GetType(Integer))
            .Columns.Add("NAZ_Beginn", GetType(DateTime))
            .Columns.Add("NAZ_Ende", GetType(DateTime))
            .Columns.Add("NAZ_SA_Beginn", GetType(DateTime))
            .Columns.Add("NAZ_SA_Ende", GetType(DateTime))
            .Columns.Add("NAZ_2412_Ende", GetType(DateTime))
            .Columns.Add("NAZ_3112_Ende", GetType(DateTime))
            .Columns.Add("NAZ_d", GetType(Double))
            .Columns.Add("NAZ_w", GetType(Double))
            .Columns.Add("DrUnit", GetType(Integer))
            .Columns.Add("DrInMonths", GetType(Double))
            .Columns.Add("DrInWeeks", GetType(Double))
            .Columns.Add("maxNAZ_d_DR", GetType(Double))
            .Columns.Add("maxNAZ_w_DR", GetType(Double))
            .Columns.Add("maxUebertragPos_DR", GetType(Double))
            .Columns.Add("maxUebertragNeg_DR", GetType(Double))
            .Columns.Add("HAZ_d", GetType(Double))
            .Columns.Add("HAZ_w", GetType(Double))
            .Columns.Add("MaxHAZab_d_DR", GetType(Double))
            .Columns.Add("MaxHAZab_w_DR", GetType(Double))
            .Columns.Add("HAZab_w", GetType(Double))
            .Columns.Add("minPause_1hWV", GetType(Double))
            .Columns.Add("UeZ", GetType(Double))
            .Columns.Add("UeZ_20bis6_SoFT", GetType(Double))
            .Columns.Add("LZ_VM_Beginn", GetType(DateTime))
            .Columns.Add("LZ_VM_Ende", GetType(DateTime))
            .Columns.Add("LZ_VM", GetType(Double))
            .Columns.Add("LZ_NM_Beginn", GetType(DateTime))
            .Columns.Add("LZ_NM_Ende", GetType(DateTime))
            .Columns.Add("LZ_NM", GetType(Double))
            .Columns.Add("LZ_20bis6_SoFT", GetType(Double))
            .Columns.Add("LZ_8Dec", GetType(Double))
            .Columns.Add("LZ_Sa_NM_Beginn", GetType(DateTime))
            .Columns.Add("LZ_Sa_NM_Ende", GetType(DateTime))
            .Columns.Add("LZ_Sa_NM", GetType(Double))
            .Columns.Add("LZ_Sa_beforeChristmas", GetType(Double))
            .Columns.Add("ReadOnly", GetType(Integer))
            .Columns.Add("DateUpdate", GetType(DateTime))

            ' Indexes follow the Add order above: 0 Id, 1 FirmaID, 2 Bezeichnung, 3 KVType.
            ' Inserting or moving a column shifts every later index, so a default would land on
            ' the wrong column or fail to convert.
            .Columns(0).DefaultValue = 0
            ' CurrentUser.CompanyID is read once while the table is built, so rows created later
            ' take that value even if the current company has changed since.
            .Columns(1).DefaultValue = CurrentUser.CompanyID
            .Columns(2).DefaultValue = "<Neu>"
            .Columns(3).DefaultValue = 0

            ' Indexes 4 to 7 are the NAZ begin and end DateTime columns, and DBNull leaves them
            ' unset in new rows.
            .Columns(4).DefaultValue = DBNull.Value
            .Columns(5).DefaultValue = DBNull.Value
            .Columns(6).DefaultValue = DBNull.Value
            .Columns(7).DefaultValue = DBNull.Value

            ' NAZ_2412_Ende and NAZ_3112_Ende default to Date.MinValue plus 12 hours, which is
            ' 12:00 on the earliest representable date, not DBNull.
            .Columns(8).DefaultValue = Date.MinValue.AddHours(12)
            .Columns(9).DefaultValue = Date.MinValue.AddHours(12)

            ' Numeric columns from 10 to 26 default to 0, and the Integer 0 is converted to Double
            ' where the column is Double.
            .Columns(10).DefaultValue = 0
            .Columns(11).DefaultValue = 0
            ' DrUnit at index 12 is the only column whose default is 1.
            .Columns(12).DefaultValue = 1
            .Columns(13).DefaultValue = 0
            .Columns(14).DefaultValue = 0
            .Columns(15).DefaultValue = 0
            .Columns(16).DefaultValue = 0
            .Columns(17).DefaultValue = 0
            .Columns(18).DefaultValue = 0
            .Columns(19).DefaultValue = 0
            .Columns(20).DefaultValue = 0
            .Columns(21).DefaultValue = 0
            .Columns(22).DefaultValue = 0
            .Columns(23).DefaultValue = 0
            .Columns(24).DefaultValue = 0
            .Columns(25).DefaultValue = 0
            .Columns(26).DefaultValue = 0
            ' From index 27 on, the LZ begin and end DateTime columns (27, 28, 30, 31, 35, 36) and
            ' DateUpdate (40) default to DBNull, while their Double counterparts and ReadOnly
            ' default to 0.
            .Columns(27).DefaultValue = DBNull.Value
            .Columns(28).DefaultValue = DBNull.Value
            .Columns(29).DefaultValue = 0
            .Columns(30).DefaultValue = DBNull.Value
            .Columns(31).DefaultValue = DBNull.Value
            .Columns(32).DefaultValue = 0
            .Columns(33).DefaultValue = 0
            .Columns(34).DefaultValue = 0
            .Columns(35).DefaultValue = DBNull.Value
            .Columns(36).DefaultValue = DBNull.Value
            .Columns(37).DefaultValue = 0
            .Columns(38).DefaultValue = 0
            .Columns(39).DefaultValue = 0
            .Columns(40).DefaultValue = DBNull.Value

        End With

        Return dt
    End Function

End Module
End Namespace
