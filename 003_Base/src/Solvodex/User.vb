' Data object for one user row. The constructor sets the three name strings to empty so they are
' not Nothing before being filled. CompanyNr has no Implements clause.
Imports MySql.Data.MySqlClient
Imports Base.Database45


Namespace Solvodex
Public Class User
    Implements IUser
    Public Sub New()
        Nachname = String.Empty
        Vorname = String.Empty
        Nick = String.Empty
    End Sub

    Public Property Id As Integer Implements IUser.Id
    Public Property Nachname As String Implements IUser.Nachname
    Public Property Vorname As String Implements IUser.Vorname
    Public Property CompanyNr As Integer
    Public Property Nick As String Implements IUser.Nick

End Class
End Namespace
