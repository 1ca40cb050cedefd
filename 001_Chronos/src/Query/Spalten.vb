Namespace Query

    ''' <summary>Spalten der Mitarbeiterliste (Query.Mitarbeiter.GetMemberList), die AutoBook liest.</summary>
    Public Enum MA_Spalte
        ''' <summary>
        ''' Each value is copied from enGetMemberList, so this enum gives the same column positions.
        ''' Reordering that enum changes these values as well.
        ''' </summary>
        ID = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.m_ID
        Nachname = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.m_Nachname
        Vorname = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.m_Vorname
        FunktionID = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.FunktionID
        Funktionsname = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.Funktion_Name
        enabledForAutoBook = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.m_IsAutoBook
        austritt = Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList.Austritt
    End Enum

    ''' <summary>Spalten der Abwesenheiten (Query.Abwesenheit.GetAbwesenheitenListByMA_BetweenDates), die AutoBook liest.</summary>
    Public Enum Abwesenheit_Spalte
        ''' <summary>
        ''' Von and Bis map to the Beginn and Ende positions of the absence list, Grund_ID to
        ''' GrundID and Status to Status.
        ''' </summary>
        Von = Abwesenheit.mdlQuery_Abwesenheit.enGetAbwesenheitenListByMA_BetweenDates.Beginn
        Bis = Abwesenheit.mdlQuery_Abwesenheit.enGetAbwesenheitenListByMA_BetweenDates.Ende
        Grund_ID = Abwesenheit.mdlQuery_Abwesenheit.enGetAbwesenheitenListByMA_BetweenDates.GrundID
        Status = Abwesenheit.mdlQuery_Abwesenheit.enGetAbwesenheitenListByMA_BetweenDates.Status
    End Enum

End Namespace
