' Hosts a CheckedComboBox on a ToolStrip and forwards the checking, filtering and value calls to
' it. The hosted control's TextChanged is relayed as this item's own TextChanged with the host as
' sender. The handler is attached when the host subscribes to the control's events and removed
' when it unsubscribes, so it is wired only while the control is hosted.
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System
Imports System.Windows.Forms

''' <summary>
''' Makes the item selectable in the ToolStrip designer.
''' </summary>
<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip)>
Public Class ToolStripCheckedComboBox
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Shadows the base event so subscribers receive the hosted combo box's text changes.
    ''' </summary>
    Public Shadows Event TextChanged As EventHandler

    Protected Overrides Sub OnSubscribeControlEvents(ByVal c As Control)
        MyBase.OnSubscribeControlEvents(c)
        ' The cast requires the hosted control to be a CheckedComboBox, and the constructor always
        ' supplies one.
        Dim control As CheckedComboBox = CType(c, CheckedComboBox)
        AddHandler control.TextChanged, AddressOf HandleTextChanged
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal c As Control)
        MyBase.OnUnsubscribeControlEvents(c)
        Dim control As CheckedComboBox = CType(c, CheckedComboBox)
        ' RemoveHandler with the same AddressOf detaches the handler added on subscribe.
        RemoveHandler control.TextChanged, AddressOf HandleTextChanged
    End Sub

    Private Sub HandleTextChanged(sender As Object, e As EventArgs)
        RaiseEvent TextChanged(Me, e)
    End Sub

    Public ReadOnly Property CheckedComboBox() As CheckedComboBox
        Get
            Return CType(MyBase.Control, CheckedComboBox)
        End Get
    End Property

    Public Sub New()
        ' The host is built around a new CheckedComboBox, which the CheckedComboBox property
        ' returns by casting.
        MyBase.New(New CheckedComboBox)
    End Sub

    Public Sub CheckAllItems()
        CheckedComboBox.CheckAllItems()
    End Sub

    Public Sub UncheckAllItems()
        CheckedComboBox.UncheckAllItems()
    End Sub

    Public Function GetCheckedValues() As List(Of Integer)
        Return CheckedComboBox.GetCheckedValues
    End Function

    Public Sub SetCheckedValues(ByVal iList As List(Of Integer))
        CheckedComboBox.SetCheckedValues(iList)
    End Sub

    Public Function CheckedItems() As CheckedListBox.CheckedItemCollection
        Return CheckedComboBox.CheckedItems
    End Function

    Public Function GetCheckedItems() As List(Of CCBoxItem)
        Return CheckedComboBox.GetCheckedItems
    End Function

    Public Function CreateFilter() As String
        Return CheckedComboBox.CreateFilter
    End Function

    Public Function CreateFilter(ColName As String) As String
        ' The null-conditional operator returns Nothing when no control is hosted. The overload
        ' without an argument calls through directly.
        Return CheckedComboBox?.CreateFilter(ColName)
    End Function

End Class
