''' <summary>Generally accepted priority levels as defined by <http://www.cs.ucf.edu/courses/cop3330/proj/phases/PhaseVI.html> and enriched by the tango desktop palette.</summary>
Public Enum PriorityLevel
    ''' <summary>Use this if you do not care at all.</summary>
    None
    ''' <summary>Used for information that is only of importance while developing.</summary>
    ''' <remarks>Unless during development this should not be written to the logs.</remarks>
    Debug
    ''' <summary>Used for information without importance.</summary>
    Message
    ''' <summary>
    ''' Something has happend that could prove important.
    ''' </summary>
    Notification_White
    ''' <summary>
    ''' Something has happend that could prove important.
    ''' </summary>
    Notification
    ''' <summary>Information about a running process.</summary>
    ''' <remarks>Gives feedback to the user.</remarks>
    Information
    ''' <summary>Warns of possible problems.</summary>
    ''' <remarks>Can encur important messages.</remarks>
    Warning
    ''' <summary>Signals a problem.</summary>
    ''' <remarks>Should cause an interruption in the affected process.</remarks>
    [Error]
    ''' <summary>Indicates a system failure or crash.</summary>
    Fatal
    ' Names the program uses. Each takes the value of the level it means, as GetColorPack indexes
    ' its packs by value.
    ''' <summary>A plain hint.</summary>
    Normal = Information
    ''' <summary>A hint worth noticing.</summary>
    Medium = Notification
    ''' <summary>A hint about a limit or problem.</summary>
    High = Warning
    ''' <summary>A hint of little importance.</summary>
    Minor = Message
    ''' <summary>Level 3, the white pack.</summary>
    P3_Heigh = Notification_White
End Enum
