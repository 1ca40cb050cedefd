Imports Base.Const
Imports Base.ModulToolsStatus

''' <summary>
''' Klasse der IstZeit
''' </summary>
Public Class IstZeit
    Private prv_Id As Integer
    ''' <summary>
    ''' Id is read-only and set only by Save.
    ''' </summary>
    Public ReadOnly Property Id As Integer
        Get
            Return prv_Id
        End Get
    End Property
    ''' <summary>
    ''' EigentümerID
    ''' </summary>
    Public Property MitarbeiterId As Integer
    ''' <summary>
    ''' Geleistete Zeit in 50%
    ''' </summary>
    Public Property LZ50 As Decimal

    ''' <summary>
    ''' Geleistete Zeit in 75%
    ''' </summary>
    Public Property LZ75 As Decimal

    ''' <summary>
    ''' Geleistete Zeit in 100%
    ''' </summary>
    Public Property LZ100 As Decimal

    Public Property Netto As Decimal
    ''' <summary>
    ''' Geleistete Summe aus Netto und allen LZ
    ''' </summary>
    Public ReadOnly Property Brutto As Decimal
        Get
            ' Brutto is computed on every read and never stored. For example, Netto 8 + LZ50 1 +
            ' LZ75 0.5 + LZ100 0 = 9.5.
            Return Me.Netto + Me.LZ50 + Me.LZ75 + Me.LZ100
        End Get
    End Property
    ''' <summary>
    ''' Zeitpunkt des Arbeitsbeginn
    ''' </summary>
    Public Property Kommt As Date

    ''' <summary>
    ''' Beginn der Tätigkeit
    ''' </summary>
    Public Property Beginn As Date

    ''' <summary>
    ''' Zeitpunkt des Arbeitsendes
    ''' </summary>
    Public Property Geht As Date

    ''' <summary>
    ''' Ende der Tätigkeit
    ''' </summary>
    Public Property Ende As Date

    ''' <summary>
    ''' Id der Tätikeit
    ''' </summary>
    Public Property TaetigkeitID As Integer

    ''' <summary>
    ''' Grund der verwendeten Stunden
    ''' </summary>
    Public Property GrundId As Enums.GrundID

    ''' <summary>
    ''' Bestätigung MA
    ''' </summary>
    Public Property MaBestaetigt As Date

    ''' <summary>
    ''' BestätigungChef
    ''' </summary>
    Public Property ChefBestaetigt As Date

    Public Property Status As Status.ISTZeitStatus

    Private prv_DateUpdate As Date

    Public ReadOnly Property DateUpdate As Date
        Get
            Return prv_DateUpdate
        End Get
    End Property
    Private prv_DateCreate As Date

    Public ReadOnly Property DateCreate As Date
        Get
            Return prv_DateCreate
        End Get
    End Property
    ''' <summary>
    ''' Speichert die Zeit aus dem Objekt
    ''' </summary>
    Public Function Save() As Boolean

        ' Brutto is passed in place of Netto, and the Decimal values go to the query as Double.
        Dim intResult As Integer = Query.Terminal.SetISTZeit_Manually(Me.Id, Me.MitarbeiterId, CDbl(Me.LZ50), CDbl(Me.LZ75), CDbl(Me.LZ100), CDbl(Me.Brutto), Me.Beginn, Me.Ende, Me.TaetigkeitID, Me.GrundId, Me.Status, Me.Kommt, Me.Geht)

        ' Id takes the returned value only when it is greater than zero; otherwise Save returns False.
        If intResult > 0 Then
            prv_Id = intResult
        End If

        Return intResult > 0
    End Function

End Class
