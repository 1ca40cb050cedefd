''' <summary>
''' A WinForms dialog collects one date and two texts, each under its own caption, beneath a header
''' text. Callers use the parameterized constructor, or call Init after the plain one, then adjust
''' captions and values through the underscore-prefixed properties. These properties read and write
''' the controls directly, so the form keeps no separate copy of the values. Save and Cancel set
''' DialogResult, which closes a form shown with ShowDialog and returns OK or Cancel; the caller
''' then reads the entered values back through the same properties.
''' </summary>
Public Class frm3InputBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(Beschreibung As String, Label1 As String, Label2 As String, Label3 As String, Optional Titel As String = "", Optional Wert1 As Date = #1/1/1900#, Optional Wert2 As String = "", Optional Wert3 As String = "")
        InitializeComponent()
        Init(Beschreibung, Label1, Label2, Label3, Titel, Wert1, Wert2, Wert3)
    End Sub

    Public Sub Init(ByVal Beschreibung As String, Label1 As String, Label2 As String, Label3 As String, Optional Titel As String = "", Optional Wert1 As Date = #1/1/1900#, Optional Wert2 As String = "", Optional Wert3 As String = "")
        lblLabel1.Text = Label1
        lblLabel2.Text = Label2
        lblLabel3.Text = Label3
        lblHeader.Text = Beschreibung
        Text = Titel

        ' 1/1/1900 doubles as the "no date given" default, so passing it or omitting Wert1 presets
        ' today's date with no time part; that exact date can only be set afterwards through
        ' _Wert1.
        If Wert1 = #1/1/1900# Then Wert1 = Now.Date

        dtpDate1.Value = Wert1
        txtText2.Text = Wert2
        txtText3.Text = Wert3
    End Sub

    Public Property _Label1 As String
        Get
            Return lblLabel1.Text
        End Get
        Set(ByVal value As String)
            lblLabel1.Text = value
        End Set
    End Property

    Public Property _Label2 As String
        Get
            Return lblLabel2.Text
        End Get
        Set(ByVal value As String)
            lblLabel2.Text = value
        End Set
    End Property

    Public Property _Label3 As String
        Get
            Return lblLabel3.Text
        End Get
        Set(ByVal value As String)
            lblLabel3.Text = value
        End Set
    End Property

    Public Property _Wert1 As Date
        Get
            Return dtpDate1.Value
        End Get
        Set(ByVal value As Date)
            dtpDate1.Value = value
        End Set
    End Property

    Public Property _Wert2 As String
        Get
            Return txtText2.Text
        End Get
        Set(ByVal value As String)
            txtText2.Text = value
        End Set
    End Property

    Public Property _Wert3 As String
        Get
            Return txtText3.Text
        End Get
        Set(ByVal value As String)
            txtText3.Text = value
        End Set
    End Property

    Public Property _Beschreibung As String
        Get
            Return lblHeader.Text
        End Get
        Set(ByVal value As String)
            lblHeader.Text = value
        End Set
    End Property

    Public Property _Titel As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frm3InputBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus forward to the next tab-stop control, including nested ones, and
            ' does not wrap past the last; suppressing the key stops it from also reaching the
            ' focused control.
            SelectNextControl(ActiveControl, True, True, True, False)
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub frm3InputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs once when the form loads: a 40-pixel header adds 70 pixels, and a header changed
        ' later does not resize the form.
        Height = Height + lblHeader.Height + 30 'wegen Header
    End Sub
End Class
