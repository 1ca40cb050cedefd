' Exposes the form's editing state and the displayed month as properties whose setters also
' reconfigure the UI. The sum block mode updates the header label and, outside a reload, saves the
' choice to the user's settings and rebuilds the sum block. Edit and fee rights attach or detach
' the grid's context menu and toggle the edit toolbar. The date window is derived from the month
' selector's date.
Imports System.Drawing.Printing
Imports Base.Controls
Imports Base.Extensions.DateTimeExtensions
Imports Base.Extensions.EnumExtensions
Imports Base.Controls.ChronosControls

Partial Public Class frmMonatszettel
    Inherits ATFormEx

#Region "Public Properties"

	Public ReadOnly Property IsReloading As Boolean
		Get
			Return ATFormReloading OrElse IsBlockReloading
		End Get
	End Property

	Private Property SumBlockMode As SumBlockModes
		Get
			Return prv_SumBlockMode
		End Get
		Set(value As SumBlockModes)
			prv_SumBlockMode = value
			lblBlockHeader.Text = value.GetEnumDescription
			' During a reload only the header label changes; the setting is not saved and
			' SetSumBlock is not called.
			If Not ATFormReloading Then
				CurrentUser.Settings.Monatszettel.SumBlockMode = value
				SetSumBlock()
			End If
		End Set
	End Property
	Public Property EditRights As Boolean
		Get
			Return prv_EditRights
		End Get
		Set(value As Boolean)
			prv_EditRights = value
			If value Then
				dgZeittafel.ContextMenuStrip = cmDatagrid
				For Each mi As ToolStripItem In cmDatagrid.Items
					mi.Available = True
				Next
			Else
				dgZeittafel.ContextMenuStrip = Nothing
				For Each mi As ToolStripItem In cmDatagrid.Items
					mi.Available = False
				Next
			End If

			tsEdit.Visible = value

			' Every toolbar item is hidden whatever the value, so a later EditFees = True is what
			' brings back the fees button.
			For Each ctrl As ToolStripItem In tsEdit.Items
				ctrl.Available = False
			Next
			mickRemMonthPerUser.Available = value
		End Set
	End Property
	Public Property EditDays As Integer
		Get
			Return prv_EditDays
		End Get
		Set(value As Integer)
			prv_EditDays = value
		End Set
	End Property
    Public Property EditFees As Boolean
        Get
            Return prv_EditFees
        End Get
        Set(value As Boolean)
            prv_EditFees = value
            tsEdit.Visible = value
            tscmdFees.Available = value
            ' Setting False leaves the context menu as EditRights last set it.
            If value Then
                dgZeittafel.ContextMenuStrip = cmDatagrid
            End If
            miEditFees.Available = value
        End Set
    End Property
	Public Property UserTitle As String
		Get
			Return prv_UserTitle
		End Get
		Set(value As String)
			prv_UserTitle = value
		End Set
	End Property
	Public ReadOnly Property DateWindowStart As Date
		Get
			With dsMonth.Selector
				' Any date in a month yields that month's first day; DateWindowEnd gives its last.
				Return .SelectedDate.ToStartOfMonth
			End With
		End Get
	End Property
	Public ReadOnly Property DateWindowEnd As Date
		Get
			With dsMonth.Selector
				Return .SelectedDate.ToEndOfMonth
			End With
		End Get
	End Property

#End Region

End Class
