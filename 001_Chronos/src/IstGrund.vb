' Holds one reason entry as a fixed record. The constructor copies its seven arguments into
' private fields, and each read-only property returns one of those fields. Nothing in the class
' writes a field again, so an instance keeps its values for its whole life. Name builds a text
' label from the ID.
Option Explicit On
Option Infer Off
Option Strict On

Public Class IstGrund

#Region "Variablen"
    Private prv_ID As Enums.GrundID
    Private prv_Zeichen As String
    Private prv_Farbe As System.Drawing.Color
    Private prv_Ganztagsgrund As Boolean
    Private prv_NichtInDropdown As Boolean
    Private prv_Ist_IstZeit As Boolean
    Private prv_Visible As Boolean
#End Region

#Region "Properties"

    Public ReadOnly Property ID As Enums.GrundID
        Get
            Return prv_ID
        End Get
    End Property

    Public ReadOnly Property Zeichen As String
        Get
            Return prv_Zeichen
        End Get
    End Property

    Public ReadOnly Property Farbe As System.Drawing.Color
        Get
            Return prv_Farbe
        End Get
    End Property

    Public ReadOnly Property Ganztagsgrund As Boolean
        Get
            Return prv_Ganztagsgrund
        End Get
    End Property

    Public ReadOnly Property NichtInDropdown As Boolean
        Get
            Return prv_NichtInDropdown
        End Get
    End Property

    Public ReadOnly Property Ist_IstZeit As Boolean
        Get
            Return prv_Ist_IstZeit
        End Get
    End Property

    Public ReadOnly Property Visible As Boolean
        Get
            Return prv_Visible
        End Get
    End Property
#End Region

#Region "New"
    ''' <summary>
    ''' Arguments are stored without checks, so a Nothing zeichen stays Nothing and is returned as
    ''' such by Zeichen.
    ''' </summary>
    Public Sub New(
        ByVal id As Enums.GrundID,
        ByVal zeichen As String,
        ByVal farbe As System.Drawing.Color,
        ByVal ganztagsGrund As Boolean,
        ByVal nichtInDropDown As Boolean,
        ByVal ist_IstZeit As Boolean,
        ByVal visible As Boolean)

        prv_ID = id
        prv_Zeichen = zeichen
        prv_Farbe = farbe
        prv_Ganztagsgrund = ganztagsGrund
        prv_NichtInDropdown = nichtInDropDown
        prv_Ist_IstZeit = ist_IstZeit
        prv_Visible = visible

    End Sub
#End Region

    Public Function Name() As String
        ' Enum ToString gives the member name, or the number as text when the ID is not a defined
        ' member of Enums.GrundID.
        Name = Me.ID.ToString
    End Function

End Class
