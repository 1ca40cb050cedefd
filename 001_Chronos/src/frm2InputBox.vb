''' <summary>
''' Shows a dialog that asks for two text values, each with its own label, under a header text and a
''' window title. The constructor fills these controls, optionally pre-fills both values, and then
''' grows the form by the header label's height plus 30 pixels, so a 40-pixel header adds 70. Each
''' property reads and writes its control directly, so after ShowDialog the caller reads the entered
''' values from _Wert1 and _Wert2. Save returns DialogResult.OK and Cancel returns
''' DialogResult.Cancel. Pressing Enter moves focus forward to the next tab-stop control without
''' wrapping, and the key press is suppressed so the focused control never receives it.
''' </summary>
Public Class frm2InputBox

#Region "Felder / Eigenschaften"
    Public Property _Label1 As String
        Get
            Return lblLabel1.Text
        End Get
        Set(value As String)
            lblLabel1.Text = value
        End Set
    End Property
    Public Property _Label2 As String
        Get
            Return lblLabel2.Text
        End Get
        Set(value As String)
            lblLabel2.Text = value
        End Set
    End Property

    Public Property _Wert1 As String
        Get
            Return txtText1.Text
        End Get
        Set(value As String)
            txtText1.Text = value
        End Set
    End Property
    Public Property _Wert2 As String
        Get
            Return txtText2.Text
        End Get
        Set(value As String)
            txtText2.Text = value
        End Set
    End Property
    Public Property _Beschreibung As String
        Get
            Return lblHeader.Text
        End Get
        Set(value As String)
            lblHeader.Text = value
        End Set
    End Property
    Public Property _Titel As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

#End Region

#Region "Init"
    Public Sub New(Beschreibung As String, Label1 As String, Label2 As String, Optional Titel As String = "", Optional Wert1 As String = "", Optional Wert2 As String = "")
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lblLabel1.Text = Label1
        lblLabel2.Text = Label2
        lblHeader.Text = Beschreibung
        Me.Text = Titel
        txtText1.Text = Wert1
        txtText2.Text = Wert2
        Me.Height = Me.Height + (lblHeader.Height + 30)
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frm2InputBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
            e.SuppressKeyPress = True
        End If
    End Sub
#End Region

    Private Sub frm2InputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
