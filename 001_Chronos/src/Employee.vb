''' <summary>
''' Holds one employee's record as an item of a bindable list and matches it against free-text
''' search terms. Contains lowercases the terms and reports a hit if any term appears inside the
''' first name, last name, function name, department name or company name.
''' </summary>
Public Class Employee
    Inherits Base.BindingListItem

    Public Property Id As Integer
    Public Property ExterneId As String
    Public Property CompanyId As Integer
    Public Property Benutzername As String
    Public Property Farbe As System.Drawing.Color
    Public Property Titel As String
    Public Property Kuerzel As String
    Public Property Nachname As String
    Public Property Vorname As String
    Public ReadOnly Property FullName As String
        Get
            ' In VB string concatenation a Nothing name counts as empty, so a missing first or
            ' last name leaves a leading or trailing space.
            Return Vorname & " " & Nachname
        End Get
    End Property
    Public Property Email As String
    Public Property FunktionFarbe As System.Drawing.Color
    Public Property FunktionId As Integer
    Public Property FunktionName As String
    Public Property AbteilungId As Integer
    Public Property AbteilungName As String
    Public Property FirmaName As String
    Public Property AutoTaetigkeitName As String
    Public Property LastLogon As DateTime
    Public Property IsLockedOut As Boolean
    Public Property IsAutoBook As Boolean
    Public Property Foto As Image
    Public Property Eintritt As Date
    Public Property IsAlternativeDRStart As Boolean
    Public Property AlternativeDRStart As Date
    Public Property Austritt As Date
    Public Property Geloschen As EmployeeState

    Public Function Contains(ByVal ParamArray searchStrings As String()) As Boolean
        ' With no terms passed, every Any call returns False, so Contains returns False.
        searchStrings = searchStrings.Select(Function(s) s.ToLower()).ToArray()

        ' The match is a case-insensitive substring test, so the term "ann" matches the first name
        ' "Anna". OrElse stops at the first field that matches.
        Return searchStrings.Any(Function(s) Me.Vorname.ToLower().Contains(s.ToLower())) OrElse
               searchStrings.Any(Function(s) Me.Nachname.ToLower().Contains(s.ToLower())) OrElse
               searchStrings.Any(Function(s) Me.FunktionName.ToLower().Contains(s.ToLower())) OrElse
               searchStrings.Any(Function(s) Me.AbteilungName.ToLower().Contains(s.ToLower())) OrElse
               searchStrings.Any(Function(s) Me.FirmaName.ToLower().Contains(s.ToLower()))
    End Function
End Class
