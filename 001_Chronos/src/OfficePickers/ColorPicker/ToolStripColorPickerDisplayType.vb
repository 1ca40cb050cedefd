' Display styles for a toolbar color picker: image, text, underline combinations, or none.
Namespace OfficePickers.ColorPicker
    Public Enum ToolStripColorPickerDisplayType
        NormalImage
        NormalImageAndText
        UnderLineAndImage
        UnderLineAndText
        UnderLineTextAndImage
        UnderLineOnly
        None
        Text
    End Enum
End Namespace
