''' <summary>
''' Product editions ordered from Trial (0) to Enterprise (3), each with a display description.
''' </summary>
Public Enum SoftwareEdition
	<ComponentModel.Description("Trial")> Trial = 0
	<ComponentModel.Description("Standard")> Standard = 1
	<ComponentModel.Description("Professional")> Professional = 2
	<ComponentModel.Description("Enterprise")> Enterprise = 3
End Enum
