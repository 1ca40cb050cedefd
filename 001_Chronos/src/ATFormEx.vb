''' <summary>
''' Holds per-form user and company values, seeded from CurrentUser when each instance is created,
''' and mirrors them into two optional tool strip labels. Each setter stores its value and, once the
''' matching label is attached, writes it into that label. Assigning a label replays the stored
''' values through those setters, so labels can be attached before or after the values are set. Two
''' queue flags are kept here for callers to set and read.
''' </summary>
Public Class ATFormEx
    Friend DoFilterQueued As Boolean = False
    Friend ReloadQueued As Boolean = False

    ''' <summary>
    ''' Inside the forms MDIParent is the program's main window, not Form.MdiParent (Nothing for a
    ''' form that is no MDI child, and typed Form).
    ''' </summary>
    Public Shared Shadows ReadOnly Property MDIParent As frmMain
        Get
            Return GUI.mdlnterface.MDIParent
        End Get
    End Property

#Region "UI"
    Private prv_CompanyId As Integer = CurrentUser.CompanyID
    Private prv_UserID As Integer = CurrentUser.UserID
    ''' <summary>
    ''' The name is first and last name joined by one space. Field initializers run once per
    ''' instance, so later changes to CurrentUser do not reach an existing form.
    ''' </summary>
    Private prv_Username As String = CurrentUser.Firstname & " " & CurrentUser.Lastname
    Private prv_UsernameLabel As ToolStripLabel
    Private prv_CompanyNrLabel As ToolStripLabel

    Public Property CompanyId As Integer
        Get
            Return prv_CompanyId
        End Get
        Set(value As Integer)
            prv_CompanyId = value
            If CompanyIDLabel IsNot Nothing Then
                ' For a CompanyId of 7 the label reads "Nr. 7".
                CompanyIDLabel.Text = "Nr. " & value.ToString
            End If
        End Set
    End Property

    Public Property UserID As Integer
        Get
            Return prv_UserID
        End Get
        Set(value As Integer)
            prv_UserID = value
            If UsernameLabel IsNot Nothing Then
                UsernameLabel.ToolTipText = "Mitarbeiter-Nr: " & value.ToString
            End If
        End Set
    End Property

    Public Property Username As String
        Get
            Return prv_Username
        End Get
        Set(value As String)
            prv_Username = value
            If UsernameLabel IsNot Nothing Then
                UsernameLabel.Text = value
            End If
        End Set
    End Property

    Public Property UsernameLabel As ToolStripLabel
        Get
            Return prv_UsernameLabel
        End Get
        Set(value As ToolStripLabel)
            prv_UsernameLabel = value
            ' Re-runs both setters so a newly attached label gets the stored name as its text and
            ' the employee number as its tooltip.
            Username = prv_Username
            UserID = prv_UserID
        End Set
    End Property

    Public Property CompanyIDLabel As ToolStripLabel
        Get
            Return prv_CompanyNrLabel
        End Get
        Set(value As ToolStripLabel)
            prv_CompanyNrLabel = value
            CompanyId = prv_CompanyId
        End Set
    End Property
#End Region
End Class
