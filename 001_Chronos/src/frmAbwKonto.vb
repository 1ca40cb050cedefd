' A form that hosts the AbwK control and feeds it its context: the constructor copies user and
' company IDs into it, and GrundID and ReadOnly forward to it. The toolbar refresh button and the
' public RefreshKonto both reload its data.
Imports System.Runtime.CompilerServices
Imports Base.My.Resources
Imports Dalvifen.Extensions

Public Class frmAbwKonto
    Inherits ATFormEx

    ''' <summary>
    ''' Has no backing field, so the value lives only in AbwK.
    ''' </summary>
    Public Property _GrundID As Enums.GrundID
        Set(value As Enums.GrundID)
            AbwK.GrundID = value
        End Set

        Get
            Return AbwK.GrundID
        End Get
    End Property
    Private prv_ReadOnly As Boolean
    ''' <summary>
    ''' Overloads hides the base member, keeps a local copy and pushes the value into AbwK.
    ''' </summary>
    Public Overloads Property [ReadOnly] As Boolean
        Get
            Return prv_ReadOnly
        End Get
        Set(value As Boolean)
            prv_ReadOnly = value
            AbwK.ReadOnly = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first so that AbwK exists before the IDs are copied into it.
    ''' </summary>
    Sub New(UID As Integer, Username As String, FirmaID As Integer)
        InitializeComponent()

        Me.UserID = UID
        Me.Username = Username
        Me.CompanyId = FirmaID
        AbwK.UserID = Me.UserID
        AbwK.CompanyID = Me.CompanyId
    End Sub

    Private Sub frmAbwKonto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHead.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light

        Me.UsernameLabel = tslblUsername
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Public Sub RefreshKonto()
        AbwK.RefreshKonto()
    End Sub

    Private Sub ReloadForm()
        Using New Base.WaitCursor
            ' The button stays disabled during the reload so a second click cannot start another
            ' one, while the Using block shows the wait cursor.
            tscmdRefresh.Enabled = False
            AbwK.RefreshKonto()
            tscmdRefresh.Enabled = True
        End Using
    End Sub

    Private Sub AbwK_Refreshed() Handles AbwK.Refreshed
    End Sub
End Class
