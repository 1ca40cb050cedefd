' Dialog for creating or changing one school vacation of a company. The constructor stores the
' vacation ID and company ID and sets both dates to today. On load, ReloadForm fills begin, end
' and comment from the stored row when the ID is positive. Saving passes the ID, company ID, dates
' and comment to SetSchoolvacation and closes with OK, while Escape or Cancel closes with Cancel.
' The date pickers keep begin no later than end by moving the other picker.
Imports Base.ErrorHandler
Imports Base.Extensions
Imports Base.UI
Imports Chronos.Query.Ferien

Public Class frmSchoolvacationEdit
    Private drCurrentData As DataRow
    Private intAbwID As Integer = 0
    Private prv_URL_AliquotOnCreate As Boolean = False
    Private prv_VacID As Integer = 0
    Private prv_UID As Integer = 0
    Private prv_FirmaID As Integer = 0

    Public Property _VacID As Integer
        Get
            Return prv_VacID
        End Get
        Set(ByVal value As Integer)
            prv_VacID = value
            If value = 0 Then
                Me.Text = "Erstellen [VacID: " & prv_VacID & "]"
            Else
                Me.Text = "Ändern [VacID: " & prv_VacID & "]"
            End If
        End Set
    End Property

    Public Property _UID As Integer
        Get
            Return prv_UID
        End Get
        Set(ByVal value As Integer)
            prv_UID = value
        End Set
    End Property

    Public Property _FirmaID As Integer
        Get
            Return prv_FirmaID
        End Get
        Set(ByVal value As Integer)
            prv_FirmaID = value
        End Set
    End Property


    Public Sub New(ByVal VacID As Integer, ByVal FirmaID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        prv_VacID = VacID
        prv_FirmaID = FirmaID
        dtpBeginn.Value = Now.Date
        dtpEnde.Value = Now.Date
        txtKommentar.Text = ""

    End Sub
    ''' <summary>
    ''' Escape ends the dialog the same way as the cancel button, so the caller sees Cancel and
    ''' nothing is saved.
    ''' </summary>
    Private Sub frmAbwesenheitEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    Private Sub frmAbwesenheitEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblHeaderColor.BackColor = Base.ColorTable.Background.Form_Light
        lblHeaderText.BackColor = Base.ColorTable.Background.Form_Light
        picHeaderImg.BackColor = Base.ColorTable.Background.Form_Light
        ReloadForm()

    End Sub


    Public Sub ReloadForm()
        ' The pickers and the save button stay disabled while loading, so nothing can be edited or
        ' saved until the row's values are in place.
        Using New Base.WaitCursor

            dtpBeginn.Enabled = False
            dtpEnde.Enabled = False
            cmdSpeichern.Enabled = False

            ' Only positive IDs are looked up; with zero, or with no row found, the constructor's
            ' defaults of today and an empty comment remain.
            If prv_VacID > 0 Then
                Dim dtTmp As DataTable = mdlQuery_Ferien.GetSchoolvacation(prv_VacID)
                If dtTmp.HasRows Then
                    ' Columns are read by position: 2 is begin, 3 is end and 4 is the comment.
                    With dtTmp.Rows(0)
                        dtpBeginn.Value = CDate(.Item(2))
                        dtpEnde.Value = CDate(.Item(3))
                        txtKommentar.Text = .Item(4).ToString

                    End With
                End If

            Else

            End If
            dtpBeginn.Enabled = True
            dtpEnde.Enabled = True
            cmdSpeichern.Enabled = True

        End Using
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        ' The values are passed as shown; the begin-before-end adjustment runs only from the
        ' CloseUp and Enter handlers below.
        mdlQuery_Ferien.SetSchoolvacation(prv_VacID, prv_FirmaID, dtpBeginn.Value, dtpEnde.Value, txtKommentar.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub dtpBeginn_CloseUp(sender As Object, e As EventArgs) Handles dtpBeginn.CloseUp
        Do_dtpBeginn()
    End Sub

    Private Sub dtpBeginn_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpBeginn.KeyDown
        If e.KeyCode = Keys.Enter Then
            Do_dtpBeginn()
        End If
    End Sub

    ''' <summary>
    ''' Example: with begin moved to the 10th while end is the 5th, end becomes the 10th.
    ''' </summary>
    Public Sub Do_dtpBeginn()
        If dtpBeginn.Value > dtpEnde.Value Then
            dtpEnde.Value = dtpBeginn.Value
        End If
    End Sub


    Private Sub dtpEnde_CloseUp(sender As Object, e As EventArgs) Handles dtpEnde.CloseUp
        Do_dtpEnde()
    End Sub

    Private Sub dtpEnde_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpEnde.KeyDown
        If e.KeyCode = Keys.Enter Then
            Do_dtpEnde()
        End If
    End Sub

    ''' <summary>
    ''' Example: with end moved to the 3rd while begin is the 5th, begin becomes the 3rd.
    ''' </summary>
    Public Sub Do_dtpEnde()
        If dtpBeginn.Value > dtpEnde.Value Then
            dtpBeginn.Value = dtpEnde.Value
        End If
    End Sub

End Class
