''' <summary>
''' Shows one labelled text box under a header, filled by the constructor, and each property reads
''' or replaces the text of one of those controls. A caller can preset _Wert1 and read it back after
''' the dialog closes. The buttons only set DialogResult, which tells a caller using ShowDialog
''' which one ended the dialog.
''' </summary>
Public Class frmInputPwdBox

    Public Property _Label1 As String
        Set(ByVal value As String)
            lblLabel1.Text = value
        End Set

        Get
            Return (lblLabel1.Text)
        End Get
    End Property

    ''' <summary>
    ''' Reads the text box directly, so it returns whatever was typed, whichever button was pressed.
    ''' </summary>
    Public Property _Wert1 As String
        Set(ByVal value As String)
            txtText1.Text = value
        End Set

        Get
            Return (txtText1.Text)
        End Get
    End Property

    Public Property _Beschreibung As String
        Set(value As String)
            lblHeader.Text = value
        End Set

        Get
            Return (lblHeader.Text)
        End Get
    End Property

    Public Property _Titel As String
        Set(value As String)
            Text = value
        End Set

        Get
            Return (Text)
        End Get
    End Property

    ''' <summary>
    ''' Titel and Wert1 default to empty, leaving the caption and the text box blank. The form then
    ''' grows by the header label's height plus 30.
    ''' </summary>
    Public Sub New(Beschreibung As String, Label1 As String, Optional Titel As String = "", Optional Wert1 As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        lblLabel1.Text = Label1
        lblHeader.Text = Beschreibung
        Text = Titel
        txtText1.Text = Wert1

        ' Add any initialization after the InitializeComponent() call.
        Height += lblHeader.Height + 30
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmInputPwdBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter moves focus forward through tab-stop controls without wrapping at the end, and
        ' SuppressKeyPress stops the key from reaching the focused control.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub frmInputPwdBox_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
