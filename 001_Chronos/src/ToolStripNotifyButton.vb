' Shows a count followed by a singular or plural noun as the text of a ToolStrip drop-down button.
' Every setter of the three properties calls RefreshText, so the text always matches the current
' count and nouns. The constructor sets the defaults and hides the drop-down arrow.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms


Public Class ToolStripNotifyButton
    Inherits ToolStripDropDownButton

    Private prv_Notifytext_Singular As String
    Private prv_Notifytext_Plural As String
    Private prv_Value As Integer

#Region "Properties"

    <Category("Appearance")>
    Public Property Notifytext_Singular As String
        Get
            Return Me.prv_Notifytext_Singular
        End Get
        Set(value As String)
            Me.prv_Notifytext_Singular = value
            RefreshText()
        End Set
    End Property

    <Category("Appearance")>
    Public Property Notifytext_Plural As String
        Get
            Return Me.prv_Notifytext_Plural
        End Get
        Set(value As String)
            Me.prv_Notifytext_Plural = value
            RefreshText()
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return Me.prv_Value
        End Get
        Set(value As Integer)
            Me.prv_Value = value
            RefreshText()
        End Set
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New
        prv_Notifytext_Singular = "Item"
        prv_Notifytext_Plural = "Items"
        prv_Value = 0
        ' Without the arrow, the item reads as a plain counter.
        ShowDropDownArrow = False
        RefreshText()
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Only a value of exactly 1 gets the singular noun. For example, 1 gives "1 Item", while 0
    ''' gives "0 Items" and -1 gives "-1 Items".
    ''' </summary>
    Private Sub RefreshText()
        ' The number and a space are written first, and the noun is appended after it.
        Me.Text = Me.prv_Value.ToString & " "
        Select Case Me.prv_Value
            Case 1
                Me.Text = Me.Text & Me.prv_Notifytext_Singular
            Case Else
                Me.Text = Me.Text & Me.prv_Notifytext_Plural
        End Select
    End Sub
#End Region

End Class
