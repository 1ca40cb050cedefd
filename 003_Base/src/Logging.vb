' Writes timestamped text entries to per-name log files under a shared folder, and keeps one
' Logging instance per name in a shared Hashtable. Callers reach an instance through the Log
' properties or the shared WriteLog and WriteErrorLog helpers, and the private constructor
' registers it on first use. Each write rebuilds the file path from the current time, creates the
' folder if needed, and appends under the instance's lock. The file is opened and closed on every
' call, and failures inside the write are caught and discarded.
Option Strict On
Option Explicit On
Imports System.IO
Imports System.Reflection

''' <summary>
''' Every instance of Logging will create a text file inside .\Logs
''' </summary>
Public NotInheritable Class Logging : Implements IDisposable

  Private Shared ReadOnly Logs As New Hashtable

	''' <summary>
	''' Can be set to specify a custom logging-path
	''' </summary>
  Public Shared LogsPath As String = "logs\"

	Public Shared ReadOnly Property Log(fileName As String) As Logging
		Get
			' The lock covers both the lookup and the creation, so two threads asking for the same
			' new name do not both register an instance.
			SyncLock Logs.SyncRoot
				If Logs.ContainsKey(fileName) Then
					Return CType(Logs(fileName), Logging)
				Else
					Return New Logging(fileName)
				End If
			End SyncLock
		End Get
	End Property

	''' <summary>
	''' Returns the Logging with the given FileName (Logging-FileName-Enumeration).
	''' A new instance of Logging with the given FileName will be returned,
	''' if a Logging-Instance for the given Logging-FileName-Enumeration-Constant does not exist.
	''' </summary>
	''' <param name="fileNameEnumConstant"></param>
	''' <returns></returns>
	Public Shared ReadOnly Property Log(fileNameEnumConstant As [Enum]) As Logging
		Get
      ' Only values that match a declared member name resolve to a log. An undefined numeric value
      ' or a flag combination has no such field, so the result is Nothing.
      If fileNameEnumConstant.GetType.GetField(fileNameEnumConstant.ToString) IsNot Nothing Then
        Log = Log(fileNameEnumConstant.ToString)
      Else
        Log = Nothing
      End If
    End Get
  End Property

  Public Shared Sub UnloadAll()
    Dim dic As IDictionaryEnumerator = Logs.GetEnumerator
    Dim lge As Logging
    While dic.MoveNext
      lge = CType(dic.Value, Logging)
      lge.Dispose()
    End While
    Logs.Clear()
  End Sub

  ''' <summary>
  ''' Nothing is written when the enum value is not a declared member name, which matches the
  ''' Nothing case of the Log property.
  ''' </summary>
  Public Shared Sub WriteLog(LogFileNameEnumConstant As [Enum], Message As String, Type As LogEntryType)
    If LogFileNameEnumConstant.GetType.GetField(LogFileNameEnumConstant.ToString) IsNot Nothing Then
      WriteLog(LogFileNameEnumConstant.ToString, Message, Type)
    End If
  End Sub
  Public Shared Sub WriteLog(LogFileName As String, Message As String, Type As LogEntryType)
    Log(LogFileName).Write(Message, Type)
  End Sub
  ''' <summary>
  ''' Appends a multi-line error block to the "Error" log and shares that instance's lock with
  ''' ordinary Write calls. errorLineNumber is written only when it is positive.
  ''' </summary>
  Public Shared Sub WriteErrorLog(comment As String, exception As Exception, Optional errorLineNumber As Integer = 0)
    With Log("Error")
      Dim FullFilePath As String = .CreateFilePath

      Try
        If Not Directory.Exists(Path.GetDirectoryName(FullFilePath)) Then Directory.CreateDirectory(Path.GetDirectoryName(FullFilePath))

        SyncLock .lockObject
          Using sw As New StreamWriter(FullFilePath, True)
            sw.WriteLine(New String("_"c, 50) & Environment.NewLine)
            sw.WriteLine("TimeStamp:        {0}", .CurrentTimeStamp())
            sw.WriteLine("Comment:          {0}", comment)

            sw.WriteLine("Source:           {0}", exception.Source)
            Dim st As New StackTrace(exception, True)
            Dim sf As StackFrame
            ' GetFrames can return Nothing, and then the loop runs over an empty array. A frame is
            ' listed only if it has a positive line number, which needs debug symbols.
            For Each sf In If(st.GetFrames, New StackFrame() {})
              If sf.GetFileLineNumber > 0 Then
                sw.WriteLine("LineNumber:       {0}", sf.GetFileLineNumber.ToString)
                sw.WriteLine("FileName:         {0}", Path.GetFileName(sf.GetFileName()))
              End If
            Next

            If errorLineNumber > 0 Then
              sw.WriteLine("Err.Erl:          {0}", errorLineNumber.ToString)
            End If
            sw.WriteLine("TargetSite:       {0}", exception.TargetSite)
            sw.WriteLine("Message:          {0}", exception.Message)
            sw.WriteLine("StackTrace:       {0}", Environment.NewLine & exception.StackTrace)
            If exception.InnerException IsNot Nothing Then
              sw.WriteLine("Inner Source:     {0}", exception.InnerException.Source)
              sw.WriteLine("Inner TargetSite: {0}", exception.InnerException.TargetSite)
              sw.WriteLine("Inner Message:    {0}", exception.InnerException.Message)
              sw.WriteLine("Inner StackTrace: {0}", Environment.NewLine & exception.InnerException.StackTrace)
            End If
          End Using
        End SyncLock
      Catch
      End Try
    End With
  End Sub

  Public Enum LogEntryType
    Information = &H0
    Warning
    [Error]
  End Enum


  ''' <summary>
  ''' When this is true, file names start with the current time in TimeStampFilePrefixFormat plus an
  ''' underscore, so the default year-month format starts a new file each month.
  ''' </summary>
  Public Property TimeStampFilePrefix As Boolean = True
  Public Property TimeStampFilePrefixFormat As String = "yyyyMM"
  Public Property TimeStampFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

  ''' <summary>
  ''' Serializes appends and reads on this file; all writers to one name share it because the
  ''' registry holds one instance per name.
  ''' </summary>
  Private lockObject As New Object
  Private prv_FileName As String

  Public ReadOnly Property FileName As String
    Get
      Return prv_FileName
    End Get
  End Property

  Private Sub New(logFileName As String)
    prv_FileName = logFileName
    ' An existing entry for the same name is replaced rather than failing on a duplicate key.
    If Logs.ContainsKey(logFileName) Then
      Logs(logFileName) = Me
    Else
      Logs.Add(FileName, Me)
    End If
  End Sub

  Private Function CurrentTimeStamp() As String
    Return Now.ToString(TimeStampFormat)
  End Function
  Private Function CreateFilePath() As String
    Dim prefix As String = String.Empty
    If TimeStampFilePrefix Then prefix = Now.ToString(TimeStampFilePrefixFormat) & "_"

    ' Example: with the defaults and the name "Error", the result is logs\ followed by six
    ' year-month digits and then "_Error.log".
    Return Path.Combine(LogsPath, (prefix & FileName & ".log"))

  End Function


  Public Sub Write(Message As String, Type As LogEntryType)
    Try
      Dim FullFilePath As String = CreateFilePath()

      If Not Directory.Exists(Path.GetDirectoryName(FullFilePath)) Then Directory.CreateDirectory(Path.GetDirectoryName(FullFilePath))
      SyncLock lockObject
        Using sw As New StreamWriter(FullFilePath, True)
          ' The type name is padded to 11 characters, the length of "Information", so the messages
          ' line up; "Warning" gets four trailing spaces.
          sw.WriteLine(CurrentTimeStamp() & " > " & Type.ToString.PadRight(11) & " > " & Message)
        End Using
      End SyncLock
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Reads the whole current file. A missing file yields a message naming the log, and any
  ''' exception yields an empty string.
  ''' </summary>
  Public Function Read() As String
    Try
      Dim FullFilePath As String = CreateFilePath()
      If Not File.Exists(FullFilePath) Then
        Return "File not found. (" & FileName & ")"
      End If
      SyncLock (lockObject)
        Return File.ReadAllText(FullFilePath)
      End SyncLock
    Catch ex As Exception
    End Try

    Return String.Empty
  End Function

#Region "IDisposable Support"
  Private disposedValue As Boolean ' Dient zur Erkennung überflüssiger Aufrufe.

  ''' <summary>
  ''' Clears the lock object and the name only on the first call; later calls just set the flag
  ''' again.
  ''' </summary>
  Protected Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      lockObject = Nothing
      prv_FileName = Nothing
    End If
    Me.disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
