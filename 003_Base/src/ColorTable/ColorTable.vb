''' <summary>
''' The program's colour scheme, read by the forms as ColorTable.Background.* and
''' ColorTable.Foreground.* (modules, so a file that imports Base.ColorTable reaches them by name).
''' </summary>
Namespace ColorTable

    Public Module Background
        ''' <summary>Forms, tool strips and headers.</summary>
        Public ReadOnly Form_Light As Color = Color.FromArgb(240, 244, 250)
        ''' <summary>ATForm title bar, row highlight under the mouse.</summary>
        Public ReadOnly Form_Dark As Color = Color.FromArgb(203, 218, 238)
        ''' <summary>Read-only value labels.</summary>
        Public ReadOnly Label_Normal As Color = Color.FromArgb(250, 251, 253)
        Public ReadOnly Textbox_Normal As Color = Color.White
        Public ReadOnly Textbox_Error As Color = Color.FromArgb(255, 220, 220)
        Public ReadOnly Datagrid_HeaderCell_Light As Color = Color.FromArgb(232, 238, 247)
        Public ReadOnly Datagrid_HeaderCell_Dark As Color = Color.FromArgb(208, 220, 238)
        Public ReadOnly DatagridRow_Alternating As Color = Color.FromArgb(245, 248, 252)
        Public ReadOnly DatagridCell_Disabled As Color = Color.FromArgb(228, 228, 228)
        Public ReadOnly DatagridCell_OK As Color = Color.FromArgb(220, 245, 220)
    End Module

    Public Module Foreground
        Public ReadOnly Textbox_Normal As Color = Color.Black
        Public ReadOnly Textbox_Error As Color = Color.FromArgb(200, 0, 0)
        Public ReadOnly Textbox_Warning As Color = Color.FromArgb(220, 110, 0)
        Public ReadOnly Textbox_OK As Color = Color.FromArgb(0, 128, 0)
        Public ReadOnly Textbox_Link As Color = Color.FromArgb(0, 90, 190)
        Public ReadOnly Textbox_NegativeValues As Color = Color.FromArgb(192, 0, 0)
        Public ReadOnly DatagridCell_Error As Color = Color.Red
        ''' <summary>Title text of ATForm.</summary>
        Public ReadOnly Form_Title As Color = Color.FromArgb(30, 45, 70)

        ''' <summary>Deviations from the roster (Turnusabweichung): once or repeating.</summary>
        Public NotInheritable Class Deviation
            Public Shared ReadOnly Once As Color = Color.FromArgb(0, 112, 192)
            Public Shared ReadOnly Repeating As Color = Color.FromArgb(112, 48, 160)
        End Class
    End Module

    ''' <summary>Colours of the vacation planner (frmUrlaubsplan imports this module).</summary>
    Public Module Urlaubsplan
    End Module

End Namespace
