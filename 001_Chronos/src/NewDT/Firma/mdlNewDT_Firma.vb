' Returns empty, typed DataTables for company data: companies to switch to, login pairs, one
' company's settings, work-week settings, and lists of companies and company groups. Each call
' creates an independent table. Flags throughout are Integer columns, not Boolean, so readers
' compare them as numbers.
Namespace NewDT.Firma
Module mdlNewDT_Firma

    ''' <summary>
    ''' Each row pairs a company with its FirmengruppeID and carries its own IsAdmin and
    ''' IsDemoExpired integers.
    ''' </summary>
    Function GetFirmaWechseln() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("FirmengruppeID", GetType(Integer))
            .Add("ID", GetType(Integer))
            .Add("NameIntern", GetType(String))
            .Add("Name", GetType(String))
            .Add("IsAdmin", GetType(Integer))
            .Add("IsDemoExpired", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetApoSMSLogin() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            ' Type.GetType("System.String") resolves by name to the same System.String type that
            ' GetType(String) returns elsewhere, so both columns get the same type.
            .Add("Benutzername", Type.GetType("System.String"))
            .Add("Passwort", Type.GetType("System.String"))
        End With

        Return dt
    End Function

    Function GetFirma() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            ' The keys here are F_ID and FG_ID, while the list layouts name their key columns ID
            ' and FirmengruppeID.
            .Add("F_ID", GetType(Integer))
            .Add("Short", GetType(String))
            .Add("Name", GetType(String))
            .Add("Adr1", GetType(String))
            .Add("Adr2", GetType(String))
            .Add("PLZ", GetType(Integer))
            .Add("Ort", GetType(String))
            .Add("Telefon", GetType(String))
            .Add("Farbe", GetType(Integer))
            .Add("FG_ID", GetType(Integer))
            ' ApoSMS_User and ApoSMS_Pwd hold the same two string values as GetApoSMSLogin, under
            ' different names.
            .Add("ApoSMS_User", GetType(String))
            .Add("ApoSMS_Pwd", GetType(String))
            .Add("AnzEditTage_User", GetType(Integer))
            .Add("AnzEditTage_Admin", GetType(Integer))
            .Add("URL_AliquotOnCreate", GetType(Integer))
            .Add("Token", GetType(String))
            ' ww_IsAktiv, ww_Beginn and ww_Rythmus have the same types and order as the IsAktiv,
            ' Beginn and Rythmus columns of GetWorkweek.
            .Add("ww_IsAktiv", GetType(Integer))
            .Add("ww_Beginn", GetType(DateTime))
            .Add("ww_Rythmus", GetType(Integer))
            .Add("Deviation_PreCheckIn", GetType(Integer))
            .Add("Deviation_PostCheckIn", GetType(Integer))
            .Add("Deviation_PreCheckOut", GetType(Integer))
            .Add("Deviation_PostCheckOut", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetWorkweek() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("IsAktiv", GetType(Integer))
            .Add("Beginn", GetType(DateTime))
            .Add("Rythmus", GetType(Integer))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Company list layout with edition, lock-out state, install, demo and invoice dates, contract
    ''' data, Integer mod_ switches, VacCalc as text and a Sort integer.
    ''' </summary>
    Function GetFirmaList() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("ID", GetType(Integer))
            .Add("NameIntern", GetType(String))
            .Add("Edition", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("FirmengruppeID", GetType(Integer))
            .Add("IsLockedOut", GetType(Integer))
            ' These four Date columns accept DBNull because AllowDBNull is true by default.
            .Add("InstallDate", GetType(Date))
            .Add("DemoEndDate", GetType(Date))
            .Add("InvoiceStartDate", GetType(Date))
            .Add("InvoiceEndDate", GetType(Date))
            .Add("Comment", GetType(String))
            .Add("ContractType", GetType(Integer))
            .Add("WaWi", GetType(String))
            .Add("mod_iCal", GetType(Integer))
            .Add("mod_PlannerDisplay", GetType(Integer))
            .Add("mod_Gantner", GetType(Integer))
            .Add("mod_InstantMessenger", GetType(Integer))
            .Add("VacCalc", GetType(String))
            .Add("Sort", GetType(Integer))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Company group layout with address fields, where PLZ is an Integer as it is in GetFirma.
    ''' </summary>
    Function GetFirmenGruppeList() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("ID", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("Adresse1", GetType(String))
            .Add("Adresse2", GetType(String))
            .Add("PLZ", GetType(Integer))
            .Add("Ort", GetType(String))
            .Add("Telefon", GetType(String))
        End With

        Return dt
    End Function


End Module
End Namespace
