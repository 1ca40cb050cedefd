' Builds empty DataTable schemas for mail data: a receiver list, a mailbox list
' (GetPosteingangOrGesendet) and a single-mail view, each returned as a fresh table with no rows.
' GetMailReceivers_AddRow fills the receiver table by column position, so it depends on the exact
' column order that GetMailReceivers creates.
Namespace NewDT.Mail



Module mdlNewDT_Mail

#Region "Mail"
    ''' <summary>
    ''' The receiver schema holds a name, two ids, Nachname and Vorname, then three Int32 CK
    ''' columns, each followed by a DateTime column (Gesehen, Gelesen, Bestaetigt).
    ''' GetMailReceivers_AddRow writes to positions 0 to 10 by index, so inserting or reordering
    ''' columns here shifts those indexes.
    ''' </summary>
    Public Function GetMailReceivers() As System.Data.DataTable
        ' Int32   -CKbox sortieren
        ' String  Mitarbeitername im Format Nachname, Vorname

        Dim dtMail_Receivers As New System.Data.DataTable

        With dtMail_Receivers.Columns
            .Add("f_Name", GetType(System.String))
            .Add("ID", GetType(System.Int32))
            .Add("MitarbeiterID", GetType(System.Int32))

            .Add("Nachname", GetType(System.String))
            .Add("Vorname", GetType(System.String))

            .Add("GesehenCK", GetType(System.Int32))
            .Add("Gesehen", GetType(System.DateTime))

            .Add("GelesenCK", GetType(System.Int32))
            .Add("Gelesen", GetType(System.DateTime))

            .Add("BestaetigtCK", GetType(System.Int32))
            .Add("Bestaetigt", GetType(System.DateTime))
        End With

        Return dtMail_Receivers
    End Function
    ''' <summary>
    ''' Appends one receiver row by index: 1 is ID set to 0, 2 MitarbeiterID, 3 Nachname, 4 Vorname,
    ''' and 6, 8 and 10 set the Gesehen, Gelesen and Bestaetigt dates to 1 January 1900 instead of
    ''' leaving them empty. Indexes 0, 5, 7 and 9 (f_Name and the CK columns) are never set and hold
    ''' DBNull, since those columns have no default. A table not built by GetMailReceivers can fail
    ''' here with an index or type error.
    ''' </summary>
    Public Sub GetMailReceivers_AddRow(ByRef dtEmpfaengerListe As System.Data.DataTable, EmpfaengerID As System.Int32, Nachname As String, Vorname As String)
        Dim drNew As System.Data.DataRow = dtEmpfaengerListe.NewRow
        drNew.Item(1) = 0
        drNew.Item(2) = EmpfaengerID

        drNew.Item(3) = Nachname
        drNew.Item(4) = Vorname

        drNew.Item(6) = New System.DateTime(1900, 1, 1)
        drNew.Item(8) = New System.DateTime(1900, 1, 1)
        drNew.Item(10) = New System.DateTime(1900, 1, 1)

        dtEmpfaengerListe.Rows.Add(drNew)

    End Sub

    Public Function GetPosteingangOrGesendet() As System.Data.DataTable

        Dim dtPosteingangGesendet As New System.Data.DataTable()
        With dtPosteingangGesendet.Columns
            .Add("ID", GetType(System.Int32))               ' 0
            .Add("Sender_MitarbeiterID", GetType(System.Int32))
            .Add("Von", GetType(System.String))
            .Add("Empfaenger", GetType(System.String))
            .Add("Important", GetType(System.Int32))
            .Add("Betreff", GetType(System.String))
            .Add("DateCreate", GetType(System.DateTime))
            .Add("IsRead", GetType(System.Int32))
            ' Type.GetType with the name "System.Byte[]" resolves to the byte array type, so this
            ' column holds raw binary data.
            .Add("ImportantImg", System.Type.GetType("System.Byte[]"))
        End With

        Return dtPosteingangGesendet
    End Function

    Public Function GetMail() As System.Data.DataTable


        Dim dtRoot As New System.Data.DataTable()

        With dtRoot.Columns
            .Add("ID", GetType(System.Int32))               ' 0
            .Add("Sender_MitarbeiterID", GetType(System.Int32))
            .Add("Von", GetType(System.String))
            .Add("Empfaenger", GetType(System.String))

            .Add("Betreff", GetType(System.String))
            .Add("Body", GetType(System.String))
            .Add("Important", GetType(System.Int32))
            .Add("ReadOnly", GetType(System.Int32))

            .Add("Empfangen", GetType(System.DateTime))

            .Add("IsOK", GetType(System.Int32))
            .Add("DateOK", GetType(System.DateTime))
        End With

        Return dtRoot

    End Function
#End Region

End Module
End Namespace
