Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module ComboboxExtensions
        ''' <summary>Widens the drop-down list (never below the box) so the longest item text fits.</summary>
        <Extension>
        Public Sub AutosizeDropDownWidth(cb As ComboBox)
            Dim width As Integer = cb.Width
            For Each item In cb.Items
                width = Math.Max(width, TextRenderer.MeasureText(cb.GetItemText(item), cb.Font).Width + SystemInformation.VerticalScrollBarWidth)
            Next
            cb.DropDownWidth = width
        End Sub
    End Module
End Namespace
