Imports Base
Imports Base.Database
Imports Base.DBActions
Imports System.Reflection
Imports Chronos.NewDT.KV
Imports sqlKV = Chronos.CSQLCmd.KV
Namespace Query.KV
''' <summary>
''' Loads, saves and deletes working-time agreement templates. Row fields are read by the ordinal of
''' enGetKVitems, not by column name.
''' </summary>
Friend Module mdlQuery_KV

    ''' <summary>
    ''' Members are used as column ordinals in DataRow.Item, so their order must match the columns
    ''' of the table built by mdlNewDT_KV.GetKVItems. Inserting or reordering a member shifts every
    ''' value SetKVitem reads.
    ''' </summary>
    Enum enGetKVitems
        ''' <summary>
        ''' Id is ordinal 0 and each later member counts up by one, so NAZ_Beginn is 4, LZ_VM is 29
        ''' and DateUpdate is 40; r.Item(enGetKVitems.NAZ_Beginn) therefore reads column 4 of the
        ''' row.
        ''' </summary>
        <ComponentModel.Description("Datensatz-Nr")> Id
        <ComponentModel.Description("Betriebs-Nr")> FirmaID
        <ComponentModel.Description("Bezeichnung der Vorlage.")> Bezeichnung
        <ComponentModel.Description("Typ des Kollektivvertrages der Vorlage.")> KVType

        ''' <summary>
        ''' The six members from here through NAZ_3112_Ende are the ones SetKVitem turns into a time
        ''' of day, so their columns must hold DBNull or a value CDate accepts.
        ''' </summary>
        <ComponentModel.Description("Beginn der Normalarbeitszeit an Wochentagen. (Mo - Fr)")> NAZ_Beginn
        <ComponentModel.Description("Ende der Normalarbeitszeit an Wochentagen. (Mo - Fr)")> NAZ_Ende
        <ComponentModel.Description("Beginn der Normalarbeitszeit an Samstagen.")> NAZ_SA_Beginn
        <ComponentModel.Description("Ende der Normalarbeitszeit an Samstagen.")> NAZ_SA_Ende
        <ComponentModel.Description("Ende der Normalarbeitszeit am 24. Dezember.")> NAZ_2412_Ende
        <ComponentModel.Description("Ende der Normalarbeitszeit am 31. Dezember.")> NAZ_3112_Ende

        ''' <summary>
        ''' Hour values from here on are sent as Decimal parameters without conversion.
        ''' </summary>
        <ComponentModel.Description("Normalarbeitszeit pro Tag. (in Stunden)")> NAZ_d
        <ComponentModel.Description("Normalarbeitszeit pro Woche. (in Stunden)")> NAZ_w

        ''' <summary>
        ''' DrUnit is stored next to both lengths. No code in this module picks one length from it.
        ''' </summary>
        <ComponentModel.Description("Einheit, in der der Durchrechnungszeitraum angegeben wird. ")> DrUnit
        <ComponentModel.Description("Länge des Durchrechnungszeitraumes. (in Monaten)")> DrInMonths
        <ComponentModel.Description("Länge des Durchrechnungszeitraumes. (in Wochen)")> DrInWeeks

        <ComponentModel.Description("Maximale Arbeitszeit pro Tag im Durchrechnungszeitraum. (in Stunden)")> maxNAZ_d_DR
        <ComponentModel.Description("Maximale Arbeitszeit pro Woche im Durchrechnungszeitraum. (in Stunden)")> maxNAZ_w_DR
        <ComponentModel.Description("Maximaler, positiver Übertrag in den nächsten Durchrechnungszeitraum. (in Stunden)")> maxUebertragPos_DR
        <ComponentModel.Description("Maximaler, negativer Übertrag in den nächsten Durchrechnungszeitraum. (in Stunden)")> maxUebertragNeg_DR

        <ComponentModel.Description("Maximale Arbeitszeit am Tag. (in Stunden)")> HAZ_d
        <ComponentModel.Description("Maximale Arbeitszeit in der Woche. (in Stunden)")> HAZ_w

        <ComponentModel.Description("Maximale Arbeitszeit (inkl. Bereitschaft) am Tag im Durchrechnungszeitraum. (in Stunden)")> MaxHAZab_d_DR
        <ComponentModel.Description("Maximale Arbeitszeit (inkl. Bereitschaft) ín der Woche im Durchrechnungszeitraum. (in Stunden)")> MaxHAZab_w_DR
        <ComponentModel.Description("maximal, durchschnittliche Arbeitszeit (inkl. Bereitschaft) ín der Woche  im Durchrechnungszeitraum. (in Stunden)")> HAZab_w

        ''' <summary>
        ''' Like the other numeric settings, this value is only carried between the row and the
        ''' command. Nothing here applies the credit rule.
        ''' </summary>
        <ComponentModel.Description("Wenn die Pause mehr als x Stunden beträgt, dann wird 1 Stunde Pause gutgeschrieben.")> minPause_1hWV

        <ComponentModel.Description("Überstundenzuschlag.")> UeZ
        <ComponentModel.Description("Überstundenzuschlag in der Nacht (20 bis 6 Uhr), Sonntag und Feiertag.")> UeZ_20bis6_SoFT

        ''' <summary>
        ''' Each surcharge window has two Time bounds followed by a Decimal multiplier. SetKVitem
        ''' adds its parameters in this same order.
        ''' </summary>
        <ComponentModel.Description("Beginn des Lagezuschlag-Zeitfensters am Vormittag.")> LZ_VM_Beginn
        <ComponentModel.Description("Ende des Lagezuschlag-Zeitfensters am Vormittag.")> LZ_VM_Ende
        <ComponentModel.Description("Lagezuschlag-Multiplikator am Vormittag.")> LZ_VM
        <ComponentModel.Description("Beginn des Lagezuschlag-Zeitfensters am Nachmittag.")> LZ_NM_Beginn
        <ComponentModel.Description("Ende des Lagezuschlag-Zeitfensters am Nachmittag.")> LZ_NM_Ende
        <ComponentModel.Description("Lagezuschlag-Multiplikator am Nachmittag.")> LZ_NM
        <ComponentModel.Description("Lagezuschlag-Multiplikator in der Nacht (20 bis 6 Uhr), Sonntag und Feiertag.")> LZ_20bis6_SoFT
        <ComponentModel.Description("Lagezuschlag-Multiplikator am 8. Dezember.")> LZ_8Dec
        <ComponentModel.Description("Beginn des Lagezuschlag-Zeitfensters am Samstagnachmittag.")> LZ_Sa_NM_Beginn
        <ComponentModel.Description("Ende des Lagezuschlag-Zeitfensters am Samstagnachmittag.")> LZ_Sa_NM_Ende
        <ComponentModel.Description("Lagezuschlag-Multiplikator am Samstagnachmittag.")> LZ_Sa_NM
        <ComponentModel.Description("Lagezuschlag-Multiplikator an den 4 Adventsamstagen.")> LZ_Sa_beforeChristmas
        ''' <summary>
        ''' ReadOnly and DateUpdate are loaded but SetKVitem sends neither, so they cannot be
        ''' changed through this module.
        ''' </summary>
        <ComponentModel.Description("Schreibgeschützter Datensatz.")> [ReadOnly]
        ''' <summary>
        ''' Only a member appended after this one keeps ordinals 0 to 40 in place, and the table has
        ''' to gain the matching column at the same position.
        ''' </summary>
        <ComponentModel.Description("Datum der letzten Änderung.")> DateUpdate
    End Enum

    ''' <summary>
    ''' The table always has the shape from mdlNewDT_KV.GetKVItems and holds the templates of the
    ''' given company.
    ''' </summary>
    Public Function GetKVitems(intFirmaID As Integer) As DataTable
        ' The shaped table is created before the query and the same object is handed to
        ' ExecReaderAsync and then returned. A company with no templates therefore yields an empty
        ' table that still has the expected columns.
        Dim oDT = mdlNewDT_KV.GetKVItems()
        ' Using disposes the command when the block ends, including when ExecReaderAsync throws.
        Using Cmd As New DBCommand(sqlKV.GetKVitems, Database.Connection)
            ' The name FirmaID has to match the parameter placeholder in the sqlKV.GetKVitems
            ' text.
            Cmd.AddParameter("FirmaID", DBDataType.Int, intFirmaID)
            ' The current method's name, here "GetKVitems", is passed along with the command and
            ' the table.
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        ' The local table is returned, not a value taken from ExecReaderAsync.
        Return oDT
    End Function

    ''' <summary>
    ''' Sends one template row through the SetKVitem command and returns what ExecNonQueryAsync
    ''' reports. The row must carry every enGetKVitems column at its ordinal.
    ''' </summary>
    Public Function SetKVitem(r As DataRow) As Boolean
        ' blnOK starts as False and is set only from ExecNonQueryAsync. If building a parameter
        ' throws, for example CDate on a non-date value, no result is returned.
        Dim blnOK As Boolean
        Using Cmd As New DBCommand(sqlKV.SetKVitem, Database.Connection)
            ' Each parameter name repeats its enum member's name. The placeholders in
            ' sqlKV.SetKVitem must use these exact names.
            Cmd.AddParameter("Id", DBDataType.Int, r.Item(enGetKVitems.Id))
            Cmd.AddParameter("FirmaID", DBDataType.Int, r.Item(enGetKVitems.FirmaID))
            Cmd.AddParameter("Bezeichnung", DBDataType.Text, r.Item(enGetKVitems.Bezeichnung))
            Cmd.AddParameter("KVType", DBDataType.Int, r.Item(enGetKVitems.KVType))

            ' Time columns hold a DateTime and only its TimeOfDay is sent. A value whose clock
            ' part is 08:30 goes out as 08:30:00 whatever its date part. DBNull is checked first
            ' because CDate throws InvalidCastException on DBNull.
            If IsDBNull(r.Item(enGetKVitems.NAZ_Beginn)) Then Cmd.AddParameter("NAZ_Beginn", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_Beginn", DBDataType.Time, CDate(r(enGetKVitems.NAZ_Beginn)).TimeOfDay)
            ' Each bound is null-checked on its own, so a row can send a start time together with
            ' DBNull for the end, or the reverse.
            If IsDBNull(r.Item(enGetKVitems.NAZ_Ende)) Then Cmd.AddParameter("NAZ_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_Ende", DBDataType.Time, CDate(r(enGetKVitems.NAZ_Ende)).TimeOfDay)

            ' The Saturday window uses the same per-bound pattern as the weekday window above.
            If IsDBNull(r.Item(enGetKVitems.NAZ_SA_Beginn)) Then Cmd.AddParameter("NAZ_SA_Beginn", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_SA_Beginn", DBDataType.Time, CDate(r(enGetKVitems.NAZ_SA_Beginn)).TimeOfDay)
            If IsDBNull(r.Item(enGetKVitems.NAZ_SA_Ende)) Then Cmd.AddParameter("NAZ_SA_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_SA_Ende", DBDataType.Time, CDate(r(enGetKVitems.NAZ_SA_Ende)).TimeOfDay)

            ' The 24 and 31 December entries have only an end time. No start parameter exists for
            ' either day.
            If IsDBNull(r.Item(enGetKVitems.NAZ_2412_Ende)) Then Cmd.AddParameter("NAZ_2412_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_2412_Ende", DBDataType.Time, CDate(r(enGetKVitems.NAZ_2412_Ende)).TimeOfDay)
            If IsDBNull(r.Item(enGetKVitems.NAZ_3112_Ende)) Then Cmd.AddParameter("NAZ_3112_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("NAZ_3112_Ende", DBDataType.Time, CDate(r(enGetKVitems.NAZ_3112_Ende)).TimeOfDay)

            ' Numeric columns are passed as they stand, without the null check used for the time
            ' columns.
            Cmd.AddParameter("NAZ_d", DBDataType.Decimal, r.Item(enGetKVitems.NAZ_d))
            ' NAZ_w is sent independently of NAZ_d. With NAZ_d = 8 and NAZ_w = 38.5, both go out
            ' exactly as given, and no check links them.
            Cmd.AddParameter("NAZ_w", DBDataType.Decimal, r.Item(enGetKVitems.NAZ_w))

            ' DrInMonths and DrInWeeks are both always sent, whatever DrUnit holds.
            Cmd.AddParameter("DrUnit", DBDataType.Int, r.Item(enGetKVitems.DrUnit))
            ' The lengths in months and in weeks are typed Decimal, so a fractional value such as
            ' 1.5 is passed unchanged.
            Cmd.AddParameter("DrInMonths", DBDataType.Decimal, r.Item(enGetKVitems.DrInMonths))
            Cmd.AddParameter("DrInWeeks", DBDataType.Decimal, r.Item(enGetKVitems.DrInWeeks))

            ' The four averaging-period limits are sent as they stand. A DBNull in any of them
            ' reaches the command as DBNull.
            Cmd.AddParameter("maxNAZ_d_DR", DBDataType.Decimal, r.Item(enGetKVitems.maxNAZ_d_DR))
            Cmd.AddParameter("maxNAZ_w_DR", DBDataType.Decimal, r.Item(enGetKVitems.maxNAZ_w_DR))
            Cmd.AddParameter("maxUebertragPos_DR", DBDataType.Decimal, r.Item(enGetKVitems.maxUebertragPos_DR))
            Cmd.AddParameter("maxUebertragNeg_DR", DBDataType.Decimal, r.Item(enGetKVitems.maxUebertragNeg_DR))

            ' Daily and weekly maximums, with and without standby time, follow the same
            ' pass-through rule.
            Cmd.AddParameter("HAZ_d", DBDataType.Decimal, r.Item(enGetKVitems.HAZ_d))
            Cmd.AddParameter("HAZ_w", DBDataType.Decimal, r.Item(enGetKVitems.HAZ_w))
            Cmd.AddParameter("MaxHAZab_d_DR", DBDataType.Decimal, r.Item(enGetKVitems.MaxHAZab_d_DR))
            Cmd.AddParameter("MaxHAZab_w_DR", DBDataType.Decimal, r.Item(enGetKVitems.MaxHAZab_w_DR))
            Cmd.AddParameter("HAZab_w", DBDataType.Decimal, r.Item(enGetKVitems.HAZab_w))

            ' minPause_1hWV is sent as a Decimal number of hours, the same as the other
            ' thresholds.
            Cmd.AddParameter("minPause_1hWV", DBDataType.Decimal, r.Item(enGetKVitems.minPause_1hWV))

            ' UeZ and UeZ_20bis6_SoFT are separate parameters. The module does not derive one from
            ' the other.
            Cmd.AddParameter("UeZ", DBDataType.Decimal, r.Item(enGetKVitems.UeZ))
            Cmd.AddParameter("UeZ_20bis6_SoFT", DBDataType.Decimal, r.Item(enGetKVitems.UeZ_20bis6_SoFT))

            ' The same null handling as the working-time windows applies to each surcharge window
            ' bound.
            If IsDBNull(r.Item(enGetKVitems.LZ_VM_Beginn)) Then Cmd.AddParameter("LZ_VM_Beginn", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_VM_Beginn", DBDataType.Time, CDate(r(enGetKVitems.LZ_VM_Beginn)).TimeOfDay)
            ' The morning window bounds pass through TimeOfDay, so the date part of a stored
            ' DateTime never reaches the command.
            If IsDBNull(r.Item(enGetKVitems.LZ_VM_Ende)) Then Cmd.AddParameter("LZ_VM_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_VM_Ende", DBDataType.Time, CDate(r(enGetKVitems.LZ_VM_Ende)).TimeOfDay)

            ' The morning multiplier is added after its two bounds, following the enum order.
            Cmd.AddParameter("LZ_VM", DBDataType.Decimal, r.Item(enGetKVitems.LZ_VM))

            ' The afternoon window repeats the morning pattern: two bounds, then the multiplier.
            If IsDBNull(r.Item(enGetKVitems.LZ_NM_Beginn)) Then Cmd.AddParameter("LZ_NM_Beginn", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_NM_Beginn", DBDataType.Time, CDate(r(enGetKVitems.LZ_NM_Beginn)).TimeOfDay)
            If IsDBNull(r.Item(enGetKVitems.LZ_NM_Ende)) Then Cmd.AddParameter("LZ_NM_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_NM_Ende", DBDataType.Time, CDate(r(enGetKVitems.LZ_NM_Ende)).TimeOfDay)

            Cmd.AddParameter("LZ_NM", DBDataType.Decimal, r.Item(enGetKVitems.LZ_NM))

            ' These two multipliers have no window parameters of their own in this command.
            Cmd.AddParameter("LZ_20bis6_SoFT", DBDataType.Decimal, r.Item(enGetKVitems.LZ_20bis6_SoFT))
            Cmd.AddParameter("LZ_8Dec", DBDataType.Decimal, r.Item(enGetKVitems.LZ_8Dec))


            ' The Saturday afternoon bounds are the last Time parameters in the command.
            If IsDBNull(r.Item(enGetKVitems.LZ_Sa_NM_Beginn)) Then Cmd.AddParameter("LZ_Sa_NM_Beginn", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_Sa_NM_Beginn", DBDataType.Time, CDate(r(enGetKVitems.LZ_Sa_NM_Beginn)).TimeOfDay)
            If IsDBNull(r.Item(enGetKVitems.LZ_Sa_NM_Ende)) Then Cmd.AddParameter("LZ_Sa_NM_Ende", DBDataType.Time, DBNull.Value) Else Cmd.AddParameter("LZ_Sa_NM_Ende", DBDataType.Time, CDate(r(enGetKVitems.LZ_Sa_NM_Ende)).TimeOfDay)

            Cmd.AddParameter("LZ_Sa_NM", DBDataType.Decimal, r.Item(enGetKVitems.LZ_Sa_NM))
            ' This is the last column read, at ordinal 38. ReadOnly (39) and DateUpdate (40) are
            ' never touched here, so a row needs at least 39 columns for SetKVitem to succeed.
            Cmd.AddParameter("LZ_Sa_beforeChristmas", DBDataType.Decimal, r.Item(enGetKVitems.LZ_Sa_beforeChristmas))

            ' The Boolean that ExecNonQueryAsync returns is kept and returned unchanged after the
            ' command is disposed.
            blnOK = ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using

        Return blnOK

    End Function

    ''' <summary>
    ''' The delete is keyed by Id alone; no company id is passed.
    ''' </summary>
    Public Function DelKVitem(KVID As Integer) As Boolean
        ' As in SetKVitem, the result stays False unless ExecNonQueryAsync sets it.
        Dim blnOK As Boolean
        Using Cmd As New DBCommand(sqlKV.DelKVitem, Database.Connection)
            ' Any row in sqlKV.DelKVitem is identified through this single Id parameter.
            Cmd.AddParameter("Id", DBDataType.Int, KVID)

            ' The method name passed here is "DelKVitem".
            blnOK = ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)
        End Using

        ' The caller gets only this Boolean, with no count of deleted rows.
        Return blnOK

    End Function

End Module
End Namespace
