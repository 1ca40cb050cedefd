''' <summary>
''' Collects console-style output lines and passes them to subscribers of the shared LineWritten
''' event; it does not write them anywhere itself. Write adds text to a shared buffer, and WriteLine
''' adds the last piece, raises the event with the current indent prefix in front, and empties the
''' buffer. AddTabPrefix and RemoveTabPrefix grow and shrink that prefix four spaces at a time. The
''' nested timers measure work: StopWatch reports seconds, and ReloadReporter collects one timed
''' line per step.
''' </summary>
Public Class Zensavan
	Public Shared Event LineWritten(e As LineWrittenEventArgs)
	Private Const PREFIX_STRING As String = "    "
	Private Shared LineBuffer As String
	Private Shared Prefix As String = String.Empty

	Public Enum LineTypes
		SQL
		Method
		Info
		Warning
		Log
		Start
		Debug_TimeWalker
	End Enum

	Public Class LineWrittenEventArgs
		Public Sub New(Text As String, LineType As LineTypes)
			prv_Text = Text
			prv_LineType = LineType
		End Sub
		Private prv_Text As String
		Private prv_LineType As LineTypes
		''' <summary>
		''' Only SQL and Method lines get a tag, and Method lines are tagged "[Info] "; any other
		''' type returns the text unchanged.
		''' </summary>
		Public Function TypeAndText() As String
			Dim value As String = prv_Text
			Select Case prv_LineType
				Case LineTypes.SQL : value = "[SQL]  " & value
				Case LineTypes.Method : value = "[Info] " & value
			End Select
			Return value
		End Function

		Public ReadOnly Property Text As String
			Get
				Return prv_Text
			End Get
		End Property

		Public ReadOnly Property LineType As LineTypes
			Get
				Return prv_LineType
			End Get
		End Property
	End Class

	Public Shared Sub Write(Text As String)
		LineBuffer &= Text
	End Sub
	Public Shared Sub WriteLine(Text As String, Optional LineType As LineTypes = LineTypes.Info)
		LineBuffer &= Text
		' The prefix is read when the line completes, so an indent change made between Write and
		' WriteLine applies to the whole line.
		Dim e As New LineWrittenEventArgs(Prefix & LineBuffer, LineType)
		RaiseEvent LineWritten(e)
		LineBuffer = String.Empty
	End Sub

	Public Shared Sub AddTabPrefix()
		Prefix = PREFIX_STRING & Prefix
	End Sub

	Public Shared Sub RemoveTabPrefix()
		' At one level or none, the prefix is cleared, so extra calls leave it empty; otherwise
		' one leading four-space step is removed.
		If Prefix.Length <= PREFIX_STRING.Length Then
			ClearPrefix()
		Else
			Prefix = Prefix.Substring(PREFIX_STRING.Length)
		End If
	End Sub

	Public Shared Sub ClearPrefix()
		Prefix = String.Empty
	End Sub

	Public Shared Sub DebugStop()
		If System.Diagnostics.Debugger.IsAttached Then
			System.Diagnostics.Debugger.Break()
		End If
	End Sub

	Public Class StopWatch
		Inherits System.Diagnostics.Stopwatch

		Public Function ElapsedSeconds() As Double
			' Example: 1500 ms gives 1.5, and the overload with precision 2 formats that as "1.50"
			' in the current culture.
			Return Me.ElapsedMilliseconds / 1000.0
		End Function

		Public Function ElapsedSeconds(DecimalPrecision As Integer) As String
			Return Me.ElapsedSeconds().ToString("N" & DecimalPrecision.ToString)
		End Function
	End Class

	Public Class ReloadReporter
		Inherits System.Diagnostics.Stopwatch : Implements IDisposable

		Private stringBuilder As New System.Text.StringBuilder

		''' <summary>
		''' Timing starts at construction, so the first reported line includes the time since the
		''' reporter was created.
		''' </summary>
		Public Sub New()
			Start()
		End Sub

		Public Sub ReportLine(message As String)
			stringBuilder.AppendLine(String.Format("{0} (Dauer: {1}ms)", message, Me.ElapsedMilliseconds))
			' Restarting after each line means every entry shows only the time since the previous
			' report.
			Restart()
		End Sub

		Public Sub ReportLine(nameOfLoadedObject As String, rowCount As Integer)
			stringBuilder.AppendLine(String.Format("{0} (Anzahl: {1}) geladen. (Dauer: {2}ms)", nameOfLoadedObject, rowCount, Me.ElapsedMilliseconds))
			Restart()
		End Sub

		Public Sub ClearReport()
			stringBuilder.Clear()
		End Sub

		Public Function GetReport() As String
			Return stringBuilder.ToString
		End Function


#Region "IDisposable Support"
		Private disposedValue As Boolean ' Dient zur Erkennung überflüssiger Aufrufe.

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				If disposing Then
					Me.Stop()
					stringBuilder = Nothing
				End If
				Me.disposedValue = True
			End If
		End Sub

		' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
		Public Sub Dispose() Implements IDisposable.Dispose
			' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(disposing As Boolean) weiter oben ein.
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region

	End Class

End Class
