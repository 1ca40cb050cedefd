''' <summary>
''' Modal dialog that asks for a begin and an end date, with configurable labels, header text and
''' window title. The shorter constructors chain to the full one, defaulting both dates to the
''' current time, and the chosen dates are exposed through Beginn and Ende. OK is only returned when
''' the begin is not after the end.
''' </summary>
Public Class VonBisDialog
    Public Property BeginnDescription As String
        Get
            Return lblLabel1.Text
        End Get
        Set(value As String)
            lblLabel1.Text = value
        End Set
    End Property
    Public Property EndeDescription As String
        Get
            Return lblLabel2.Text
        End Get
        Set(value As String)
            lblLabel2.Text = value
        End Set
    End Property
    Public Property Beginn As Date
        Get
            Return dtpBeginn.Value
        End Get
        Set(value As Date)
            dtpBeginn.Value = value
        End Set
    End Property
    Public Property Ende As Date
        Get
            Return dtpEnde.Value
        End Get
        Set(value As Date)
            dtpEnde.Value = value
        End Set
    End Property

    Sub New(dialogText As String)
        ' Defaults: labels "Von" and "Bis", both dates Now, and a fixed title.
        Me.New(dialogText, "Von", "Bis", Now, Now, "Zeitraum auswählen")
    End Sub

    Sub New(dialogText As String, Label1 As String, Label2 As String, Optional Titel As String = "")
        Me.New(dialogText, Label1, Label2, Now, Now, Titel)

    End Sub

    Sub New(dialogText As String, Label1 As String, Label2 As String, Wert1 As Date, Wert2 As Date, Optional Titel As String = "")
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lblLabel1.Text = Label1
        lblLabel2.Text = Label2
        lblHeader.Text = dialogText
        Me.Text = Titel

        dtpBeginn.Value = Wert1
        dtpEnde.Value = Wert2

        'Fensterhöhe anpassen
        Me.Height += lblHeader.Height + 30
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Cancel closes the dialog without any date check.
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' A wrong order only shows a message and leaves DialogResult unset, so the dialog stays
        ' open for correction.
        If Beginn > Ende Then
            Base.ShowMessage.ShowMessage.Information("Beginndatum darf nicht nach Endedatum liegen.")
            Exit Sub
        End If
        ' Setting DialogResult closes a dialog shown modally and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frm2InputBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus forward among tab-stop controls, nested ones included, without
            ' wrapping, and is suppressed so the focused control does not also handle it.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
            e.SuppressKeyPress = True
        End If
    End Sub


    Private Sub frm2InputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
