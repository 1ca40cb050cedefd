''' <summary>
''' Groups numeric permission codes into nested enums, one per functional area, and each code is
''' fixed by its enum's explicit start value. Later members count upward by one from that value, so
''' Member.Create is 22 and Reports.JobSums is 54, and the ranges of the groups do not overlap.
''' </summary>
Friend Class Rights
    Enum Member
        Manage = 21
        Create
        ShowArchive
        DoArchive
    End Enum
    Enum Turnus
        Read = 201
        Edit
    End Enum
    Enum MonthlyReport
        Read = 301
        Edit
    End Enum
    Enum PrintManager
        MonthlyReports = 101
    End Enum
    Enum Calendar
        Write = 402
    End Enum
    Enum Nightshift
        Edit = 41
    End Enum
    Enum Reports
        Accountlist = 51
        Nightshiftlist
        Sickleavelist
        JobSums
    End Enum
    Enum Absence
        Edit = 2
        Confirm
    End Enum
    Enum Deviation
        Edit = 5
        Confirm
    End Enum
    Enum Presence
        Edit = 8
    End Enum
    Enum Echtzeitverwaltung
        Import = 501
        History
    End Enum

End Class
