''' <summary>
''' Input dialog with three labelled fields that, after the base form is set up, hands its cbGrund
''' combo box and the company id to ISTGrund.
''' </summary>
Public Class frm3InputBoxUserList
    Inherits Chronos.frm3InputBox

    Public Sub New(companyId As Integer, Beschreibung As String, Label1 As String, Label2 As String, Label3 As String, Optional Titel As String = "", Optional Wert1 As Date = #1/1/1900#, Optional Wert2 As String = "", Optional Wert3 As String = "")

        InitializeComponent()

        ' Must follow InitializeComponent so the designer's controls exist before Init is called.
        Init(Beschreibung, Label1, Label2, Label3, Titel, Wert1, Wert2, Wert3)

        Dim grundTable As DataTable
        grundTable = Chronos.FillCB.mdlMySQL.ISTGrund(cbGrund, companyId, False, True, False)
    End Sub

    Private Sub frm3InputBoxUserList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


End Class
