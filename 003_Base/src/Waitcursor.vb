Imports System.Windows.Forms
''' <summary>
''' Shows the wait cursor from construction until Dispose, intended for a Using block.
''' </summary>
Public Class WaitCursor
	Implements IDisposable
	Private parentControl As ContainerControl
	Public Sub New()
		Cursor.Current = Cursors.WaitCursor
	End Sub
	Public Sub New(containerControl As ContainerControl)
		Cursor.Current = Cursors.WaitCursor
		parentControl = containerControl
		AnimationControls.AttachTo(parentControl)
	End Sub
   ''' <summary>
   ''' Clearing parentControl makes a repeated Dispose only reset the cursor.
   ''' </summary>
   Public Sub Dispose() Implements IDisposable.Dispose
		Cursor.Current = Cursors.Default
		If parentControl IsNot Nothing Then
			AnimationControls.RemoveFrom(parentControl)
			parentControl = Nothing
		End If
	End Sub
End Class
