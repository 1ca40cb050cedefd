''' <summary>
''' Arbeitswochen-Rhythmus einer Firma (Tabelle workweek). Ohne Eintrag gelten dieselben Vorgaben wie
''' in CSQLCmd.Firma.GetFirma: nicht aktiv, Beginn 01.01.2000, Rythmus 2.
''' </summary>
Public Class Workweek
    Public ReadOnly Property CompanyId As Integer
    Public Property IsActive As Boolean = False
    Public Property Begin As Date = #1/1/2000#
    Public Property Rythmus As Integer = 2

    Public Sub New(companyId As Integer, load As Boolean)
        Me.CompanyId = companyId
        If Not load Then Return

        Dim dt As DataTable = Query.Firma.mdlQuery_Firma.GetWorkweek(companyId)
        If dt.Rows.Count > 0 Then
            Dim row As DataRow = dt.Rows(0)
            IsActive = CInt(row(Query.Firma.mdlQuery_Firma.enGetWorkweek.IsAktiv)) = 1
            Begin = CDate(row(Query.Firma.mdlQuery_Firma.enGetWorkweek.Beginn))
            Rythmus = CInt(row(Query.Firma.mdlQuery_Firma.enGetWorkweek.Rythmus))
        End If
    End Sub
End Class
