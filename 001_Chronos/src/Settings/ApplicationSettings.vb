' Provides typed, per-screen views over one shared dictionary of stored settings, where each value
' lives under a backslash-separated key such as "Dienstplan\ZoomValue". Each class inherits
' ParentSettings and receives a dictionary in its constructor, so objects built on the same
' dictionary read and write the same store. Getters call the inherited TryGetBoolean,
' TryGetInteger, TryGetString or TryGetPoint with a key and a variable that already holds the
' default, then return that variable. Setters turn the value into text and hand it to SetValue.
' ReportsSettings builds two nested settings objects over its own dictionary, and a few properties
' append a company ID to the key so each company keeps its own value.
Imports System.Drawing.Printing

Imports Base.Extensions
Imports Chronos.Turnus


Namespace Settings

	''' <summary>
	''' Groups the duty-roster options, and every key used here begins with "Dienstplan\".
	''' Properties with the same name in other classes, such as AbsenceLetter or Sort, use their own
	''' prefix and so never share a stored value with these.
	''' </summary>
	Public Class DienstplanSettings : Inherits ParentSettings

		''' <summary>
		''' The dictionary is passed on unchanged to ParentSettings, so values written through this
		''' object are visible to every other settings object built on the same dictionary.
		''' </summary>
		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		''' <summary>
		''' The initializer is what the getter returns when TryGetBoolean leaves the field as it
		''' was. Because the field itself is handed over, whatever it holds after one read is the
		''' starting value of the next read. The same pattern holds for every prv_ field below that
		''' is passed directly rather than through a local copy.
		''' </summary>
		Private prv_ShowNachtdienst As Boolean = False
		Public Property ShowNachtdienst As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowNachtdienst", prv_ShowNachtdienst)
				Return prv_ShowNachtdienst
			End Get
			Set(ByVal value As Boolean)
				' Only the text form is written, and Boolean.ToString gives "True" or "False". The
				' backing field is not touched, so the new value reaches callers through the
				' TryGetBoolean call on the next read.
				SetValue("Dienstplan\ShowNachtdienst", value.ToString)
			End Set
		End Property

		Private prv_ShowNachtdienstDienste As Boolean = False
		Public Property ShowNachtdienstDienste As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowNachtdienstDienste", prv_ShowNachtdienstDienste)
				Return prv_ShowNachtdienstDienste
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowNachtdienstDienste", value.ToString)
			End Set
		End Property

		Private prv_ShowNachtdienstOnNextDay As Boolean = False
		Public Property ShowNachtdienstOnNextDay As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowNachtdienstOnNextDay", prv_ShowNachtdienstOnNextDay)
				Return prv_ShowNachtdienstOnNextDay
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowNachtdienstOnNextDay", value.ToString)
			End Set
		End Property

		Private prv_UseGradient As Boolean = True
		Public Property UseGradient As Boolean
			Get
				TryGetBoolean("Dienstplan\UseGradient", prv_UseGradient)
				Return prv_UseGradient
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\UseGradient", value.ToString)
			End Set
		End Property

		Private prv_ShowTurnusOnAbsence As Boolean = True
		Public Property ShowTurnusOnAbsence As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowTurnusOnAbsence", prv_ShowTurnusOnAbsence)
				Return prv_ShowTurnusOnAbsence
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowTurnusOnAbsence", value.ToString)
			End Set
		End Property

		Private prv_ShowPlannedAbsences As Boolean = True
		Public Property ShowPlannedAbsences As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowPlannedAbsences", prv_ShowPlannedAbsences)
				Return prv_ShowPlannedAbsences
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowPlannedAbsences", value.ToString)
			End Set
		End Property

		Private prv_AutoCheckDR As Boolean = False
		Public Property AutoCheckDR As Boolean
			Get
				TryGetBoolean("Dienstplan\AutoCheckDR", prv_AutoCheckDR)
				Return prv_AutoCheckDR
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\AutoCheckDR", value.ToString)
			End Set
		End Property

		Private prv_FuncSum As Boolean = False
		Public Property FuncSum As Boolean
			Get
				TryGetBoolean("Dienstplan\FuncSum", prv_FuncSum)
				Return prv_FuncSum
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\FuncSum", value.ToString)
			End Set
		End Property

		Private prv_JobSum As Boolean = False
		Public Property JobSum As Boolean
			Get
				TryGetBoolean("Dienstplan\JobSum", prv_JobSum)
				Return prv_JobSum
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\JobSum", value.ToString)
			End Set
		End Property

		Private prv_SumSplit As Boolean = False
		Public Property SumSplit As Boolean
			Get
				TryGetBoolean("Dienstplan\SumSplit", prv_SumSplit)
				Return prv_SumSplit
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\SumSplit", value.ToString)
			End Set
		End Property

        Private prv_PlannerNotes As Boolean = False
        Public Property PlannerNotes As Boolean
            Get
                TryGetBoolean("Dienstplan\PlannerNotes", prv_PlannerNotes)
                Return prv_PlannerNotes
            End Get
            Set(ByVal value As Boolean)
                SetValue("Dienstplan\PlannerNotes", value.ToString)
            End Set
        End Property

        ''' <summary>
        ''' The default is opaque black, whose ARGB integer is -16777216 (0xFF000000) rather than
        ''' zero.
        ''' </summary>
        Private prv_PlannerNotesForeColor As Integer = Drawing.Color.Black.ToArgb
        Public Property PlannerNotesForeColor As Drawing.Color
            Get
                TryGetInteger("Dienstplan\PlannerNotesForeColor", prv_PlannerNotesForeColor)
                ' Zero counts as "no colour stored". A stored 0, which would be fully transparent
                ' black, is read back as opaque black, so this property never returns a colour
                ' whose ARGB value is 0.
                If prv_PlannerNotesForeColor = 0 Then prv_PlannerNotesForeColor = Drawing.Color.Black.ToArgb
                Return Drawing.Color.FromArgb(prv_PlannerNotesForeColor)
            End Get
            Set(ByVal value As Drawing.Color)
                ' Unlike most setters in this file, this one updates the backing field as well as
                ' the store, so the field matches the last assigned colour even before the next
                ' read.
                prv_PlannerNotesForeColor = value.ToArgb
                SetValue("Dienstplan\PlannerNotesForeColor", prv_PlannerNotesForeColor.ToString)
            End Set
        End Property

		Private prv_FuncSumZeroFill As Boolean = False
		Public Property FuncSumZeroFill As Boolean
			Get
				TryGetBoolean("Dienstplan\FuncSumZeroFill", prv_FuncSumZeroFill)
				Return prv_FuncSumZeroFill
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\FuncSumZeroFill", value.ToString)
			End Set
		End Property

		Private prv_ShortNames As Boolean = False
		Public Property ShortNames As Boolean
			Get
				TryGetBoolean("Dienstplan\ShortNames", prv_ShortNames)
				Return prv_ShortNames
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShortNames", value.ToString)
			End Set
		End Property

		Private prv_ShowEchtzeitStatus As Boolean = False
		Public Property ShowEchtzeitStatus As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowEchtzeitStatus", prv_ShowEchtzeitStatus)
				Return prv_ShowEchtzeitStatus
			End Get
			Set(ByVal value As Boolean)
				' Stores "1" or "0" instead of the "True"/"False" text the other Boolean setters
				' write. The same TryGetBoolean call is used to read it back.
				SetValue("Dienstplan\ShowEchtzeitStatus", If(value, "1", "0"))
			End Set
		End Property

		Private prv_AbsenceLetter As Boolean = False
		Public Property AbsenceLetter As Boolean
			Get
				TryGetBoolean("Dienstplan\AbsenceLetter", prv_AbsenceLetter)
				Return prv_AbsenceLetter
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\AbsenceLetter", value.ToString)
			End Set
		End Property

		Private prv_MemberLetter As Boolean = False
		Public Property MemberLetter As Boolean
			Get
				TryGetBoolean("Dienstplan\MemberLetter", prv_MemberLetter)
				Return prv_MemberLetter
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\MemberLetter", value.ToString)
			End Set
		End Property

        Private prv_ShowForeignJobs As Boolean = False
        Public Property ShowForeignJobs As Boolean
            Get
                TryGetBoolean("Dienstplan\ShowForeignJobs", prv_ShowForeignJobs)
                Return prv_ShowForeignJobs
            End Get
            Set(ByVal value As Boolean)
                SetValue("Dienstplan\ShowForeignJobs", value.ToString)
            End Set
        End Property


        ''' <summary>
        ''' The enum field is passed straight to TryGetInteger, so the stored text is the enum's
        ''' underlying number. The setter writes CInt(value) to match; for example, a stored "2"
        ''' comes back as the member whose value is 2. CellHighlightMode below uses the same round
        ''' trip.
        ''' </summary>
        Private prv_ShowCellDetails As ShowCellDetailsTypes = ShowCellDetailsTypes.OnClick
		Public Property ShowCellDetails As ShowCellDetailsTypes
			Get
				TryGetInteger("Dienstplan\ShowCellDetails", prv_ShowCellDetails)
				Return prv_ShowCellDetails
			End Get
			Set(ByVal value As ShowCellDetailsTypes)
				SetValue("Dienstplan\ShowCellDetails", CInt(value).ToString)
			End Set
		End Property

		Private prv_CellHighlightMode As HighlightType = HighlightType.Vertical
		Public Property CellHighlightMode As HighlightType
			Get
				TryGetInteger("Dienstplan\CellHighlightMode", prv_CellHighlightMode)
				Return prv_CellHighlightMode
			End Get
			Set(ByVal value As HighlightType)
				SetValue("Dienstplan\CellHighlightMode", CInt(value).ToString)
			End Set
		End Property

		Private prv_ZoomValue As Integer = 100
		Public Property ZoomValue As Integer
			Get
				TryGetInteger("Dienstplan\ZoomValue", prv_ZoomValue)
				Return prv_ZoomValue
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\ZoomValue", value.ToString)
			End Set
		End Property

		Private prv_ShowFunction As Boolean = True
		Public Property ShowFunction As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowFunction", prv_ShowFunction)
				Return prv_ShowFunction
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowFunction", value.ToString)
			End Set
		End Property

		Private prv_ShowSumHours As Boolean = True
		Public Property ShowSumHours As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowSumHours", prv_ShowSumHours)
				Return prv_ShowSumHours
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowSumHours", value.ToString)
			End Set
		End Property

		Private prv_ShowDepartment As Boolean = True
		Public Property ShowDepartment As Boolean
			Get
				TryGetBoolean("Dienstplan\ShowDepartment", prv_ShowDepartment)
				Return prv_ShowDepartment
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\ShowDepartment", value.ToString)
			End Set
		End Property

		Private prv_PrintColorWorkWeeks As Boolean = False
		Public Property PrintColorWorkWeeks As Boolean
			Get
				TryGetBoolean("Dienstplan\PrintColorWorkWeeks", prv_PrintColorWorkWeeks)
				Return prv_PrintColorWorkWeeks
			End Get
			Set(ByVal value As Boolean)
				SetValue("Dienstplan\PrintColorWorkWeeks", value.ToString)
			End Set
		End Property

		Private prv_FunctionFilter As String = String.Empty
		''' <summary>
		''' This is the class's Default property, so indexing an instance directly, as in
		''' settings(3), means FunctionFilter(3). Each company gets its own key: FirmaID 3 reads and
		''' writes "Dienstplan\FunctionFilter_3".
		''' </summary>
		Default Public Property FunctionFilter(FirmaID As Integer) As String
			Get
				' A local copy is passed instead of the field, so a value read for one company
				' cannot carry over as the fallback for another company that has no stored filter.
				' prv_FunctionFilter only ever supplies the empty starting value.
				Dim sFilter As String = prv_FunctionFilter
				TryGetString("Dienstplan\FunctionFilter_" & FirmaID, sFilter)
				Return sFilter
			End Get
			Set(ByVal value As String)
				' The setter leaves prv_FunctionFilter alone, so the per-company fallback stays
				' empty whatever is assigned.
				SetValue("Dienstplan\FunctionFilter_" & FirmaID, value.ToString)
			End Set
		End Property

		Private prv_DepartmentFilter As String = String.Empty
		''' <summary>
		''' This property is not the Default member, so callers name it explicitly. Keys are
		''' "Dienstplan\DepartmentFilter_" plus the company ID, with the same local-copy fallback as
		''' FunctionFilter.
		''' </summary>
		Public Property DepartmentFilter(FirmaID As Integer) As String
			Get
				Dim sFilter As String = prv_DepartmentFilter
				TryGetString("Dienstplan\DepartmentFilter_" & FirmaID, sFilter)
				Return sFilter
			End Get
			Set(ByVal value As String)
				SetValue("Dienstplan\DepartmentFilter_" & FirmaID, value.ToString)
			End Set
		End Property

		Private prv_LastUsedPrinter As String = String.Empty
		Public Property LastUsedPrinter As String
			Get
				TryGetString("Dienstplan\LastUsedPrinter", prv_LastUsedPrinter)
				Return prv_LastUsedPrinter
			End Get
			Set(ByVal value As String)
				SetValue("Dienstplan\LastUsedPrinter", value)
			End Set
		End Property

		''' <summary>
		''' Shadows hides any inherited member called Size, so a call made through a ParentSettings
		''' reference does not reach this property. The default window size is 1354 by 604.
		''' </summary>
		Private prv_Size As Size = New Size(1354, 604)
		Public Shadows Property Size As Size
			Get
				' The default goes into TryGetPoint as a Point and comes back as a Size through
				' the ToPoint and ToSize extensions from Base.Extensions.
				Dim pV As Point = prv_Size.ToPoint
				TryGetPoint("Dienstplan\Size", pV)
				Return pV.ToSize
			End Get
			Set(ByVal value As Size)
				' Writes Size.ToString, whose text has the form "{Width=1354, Height=604}".
				' Reading it back relies on TryGetPoint accepting that text.
				SetValue("Dienstplan\Size", value.ToString)
			End Set
		End Property

		Private prv_Sort As Integer = 0
		Public Property Sort As Integer
			Get
				TryGetInteger("Dienstplan\Sort", prv_Sort)
				Return prv_Sort
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\Sort", value.ToString)
			End Set
		End Property

		Private prv_GroupFilter As Integer = 0
		''' <summary>
		''' Keeps one group filter per company, keyed like "Dienstplan\GroupFilter_7" for company 7.
		''' The local copy keeps 0 as the fallback for every company.
		''' </summary>
		Public Property GroupFilter(CompanyID As Integer) As Integer
			Get
				Dim iFilter As Integer = prv_GroupFilter
				TryGetInteger("Dienstplan\GroupFilter_" & CompanyID.ToString, iFilter)
				Return iFilter
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\GroupFilter_" & CompanyID.ToString, value.ToString)
			End Set
		End Property

		Private prv_Color As Integer = 0
		Public Property Color As Integer
			Get
				TryGetInteger("Dienstplan\Color", prv_Color)
				Return prv_Color
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\Color", value.ToString)
			End Set
		End Property

		''' <summary>
		''' DayStart is stored under the key "NightEnd", and DayEnd below under "NightStart". The
		''' hour the day begins is therefore the same stored value as the hour the night ends, and
		''' any code that reads those keys directly sees these two properties. The defaults give a
		''' day from 7 to 19.
		''' </summary>
		Private prv_DayStart As Integer = 7
		Public Property DayStart As Integer
			Get
				TryGetInteger("Dienstplan\NightEnd", prv_DayStart)
				Return prv_DayStart
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\NightEnd", value.ToString)
			End Set
		End Property

		Private prv_DayEnd As Integer = 19
		Public Property DayEnd As Integer
			Get
				TryGetInteger("Dienstplan\NightStart", prv_DayEnd)
				Return prv_DayEnd
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\NightStart", value.ToString)
			End Set
		End Property

		''' <summary>
		''' A single list instance is reused by every read of DayNoon.
		''' </summary>
		Private prv_DayNoon As New List(Of Integer)
		Public Property DayNoon As List(Of Integer)
			Get
				' Every read clears and refills the same list. A list obtained earlier is
				' therefore overwritten by the next read, and edits to a returned list are not
				' stored. To keep a change, a list has to be assigned through the setter.
				prv_DayNoon.Clear()

				' When nothing is stored, the default text "12" yields a list with the single
				' entry 12.
				Dim List As String = "12"
				TryGetString("Dienstplan\DayNoon", List)
				' The stored text is a semicolon-separated list of hours. For example, "12;18"
				' becomes [12, 18], in stored order and with duplicates kept.
				Dim l As String() = List.Split(CChar(";"))
				For Each s As String In l
					Dim iValue As Integer = s.ToInt32
					prv_DayNoon.Add(iValue)
				Next

				Return prv_DayNoon
			End Get
			Set(ByVal value As List(Of Integer))
				' Builds the reverse text form. For [12, 18] the loop produces "12;18;", and
				' TrimEnd then drops the trailing separator so "12;18" is stored. An empty list
				' stores an empty string.
				Dim newList As String = String.Empty
				For Each i As Integer In value
					newList &= CStr(i) & ";"
				Next

				newList = newList.TrimEnd(CChar(";"))
				SetValue("Dienstplan\DayNoon", newList)
			End Set
		End Property

		Private prv_PrintTimeScala As Integer = 1
		Public Property PrintTimeScala As Integer
			Get
				TryGetInteger("Dienstplan\PrintTimeScala", prv_PrintTimeScala)
				Return prv_PrintTimeScala
			End Get
			Set(ByVal value As Integer)
				' Like the other print and layout integers here, the value is stored as given,
				' with no range check in this class.
				SetValue("Dienstplan\PrintTimeScala", value.ToString)
			End Set
		End Property

		Private prv_PrintRowHeight As Integer = 100
		Public Property PrintRowHeight As Integer
			Get
				TryGetInteger("Dienstplan\PrintRowHeight", prv_PrintRowHeight)
				Return prv_PrintRowHeight
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\PrintRowHeight", value.ToString)
			End Set
		End Property

		Private prv_PrintBorderWidth As Integer = 50
		Public Property PrintBorderWidth As Integer
			Get
				TryGetInteger("Dienstplan\PrintBorderWidth", prv_PrintBorderWidth)
				Return prv_PrintBorderWidth
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\PrintBorderWidth", value.ToString)
			End Set
		End Property

		Private prv_PrintWeekLayout As Integer = 7
		Public Property PrintWeekLayout As Integer
			Get
				TryGetInteger("Dienstplan\PrintWeekLayout", prv_PrintWeekLayout)
				Return prv_PrintWeekLayout
			End Get
			Set(ByVal value As Integer)
				SetValue("Dienstplan\PrintWeekLayout", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the vacation-plan options under "Urlaubsplan\" keys. Its AbsenceLetter is stored
	''' separately from the Dienstplan property of the same name.
	''' </summary>
	Public Class UrlaubsplanSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_AbsenceLetter As Boolean = False
		Public Property AbsenceLetter As Boolean
			Get
				TryGetBoolean("Urlaubsplan\AbsenceLetter", prv_AbsenceLetter)
				Return prv_AbsenceLetter
			End Get
			Set(ByVal value As Boolean)
				SetValue("Urlaubsplan\AbsenceLetter", value.ToString)
			End Set
		End Property

		Private prv_ShowDeviations As Boolean = True
		Public Property ShowDeviations As Boolean
			Get
				TryGetBoolean("Urlaubsplan\ShowDeviations", prv_ShowDeviations)
				Return prv_ShowDeviations
			End Get
			Set(ByVal value As Boolean)
				SetValue("Urlaubsplan\ShowDeviations", value.ToString)
			End Set
		End Property

		Private prv_ShowVacationsOnly As Boolean = True
		Public Property ShowVacationsOnly As Boolean
			Get
				' Passes a local copy like the per-company filters do, so prv_ShowVacationsOnly
				' keeps its default of True and is never overwritten by a read.
				Dim bShowVacationsOnly As Boolean = prv_ShowVacationsOnly
				TryGetBoolean("Urlaubsplan\ShowVacationsOnly", bShowVacationsOnly)

				Return bShowVacationsOnly
			End Get
			Set(ByVal value As Boolean)
				SetValue("Urlaubsplan\ShowVacationsOnly", value.ToString)
			End Set
		End Property

		Private prv_Sort As Integer = 0
		Public Property Sort As Integer
			Get
				TryGetInteger("Urlaubsplan\Sort", prv_Sort)
				Return prv_Sort
			End Get
			Set(ByVal value As Integer)
				SetValue("Urlaubsplan\Sort", value.ToString)
			End Set
		End Property

		Private prv_Unit As Integer = 1
		Public Property Unit As Integer
			Get
				TryGetInteger("Urlaubsplan\Unit", prv_Unit)
				Return prv_Unit
			End Get
			Set(ByVal value As Integer)
				SetValue("Urlaubsplan\Unit", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the calendar options, each stored under a "Kalender\" key with the same
	''' read-with-default pattern as the other classes.
	''' </summary>
	Public Class KalenderSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_Autostart As Boolean = False
		Public Property Autostart As Boolean
			Get
				TryGetBoolean("Kalender\Autostart", prv_Autostart)
				Return prv_Autostart
			End Get
			Set(ByVal value As Boolean)
				SetValue("Kalender\Autostart", value.ToString)
			End Set
		End Property

		Private prv_ShowFeiertage As Boolean = True
		Public Property ShowFeiertage As Boolean
			Get
				TryGetBoolean("Kalender\ShowFeiertage", prv_ShowFeiertage)
				Return prv_ShowFeiertage
			End Get
			Set(ByVal value As Boolean)
				SetValue("Kalender\ShowFeiertage", value.ToString)
			End Set
		End Property

		Private prv_ShowBirthdays As Boolean = True
		Public Property ShowBirthdays As Boolean
			Get
				TryGetBoolean("Kalender\ShowBirthdays", prv_ShowBirthdays)
				Return prv_ShowBirthdays
			End Get
			Set(ByVal value As Boolean)
				SetValue("Kalender\ShowBirthdays", value.ToString)
			End Set
		End Property

		Private prv_ViewRange As Integer = 1
		Public Property ViewRange As Integer
			Get
				TryGetInteger("Kalender\ViewRange", prv_ViewRange)
				Return prv_ViewRange
			End Get
			Set(ByVal value As Integer)
				SetValue("Kalender\ViewRange", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the report options, split into one nested settings object per report list.
	''' </summary>
	Public Class ReportsSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
			' Both nested objects are built from this constructor's dictionary, so their values
			' land in the same store this object uses. They are only available once this
			' constructor has run.
			Kontenliste = New KontenlisteSettings(dicData)
			Nachtdienstliste = New NachtdienstlisteSettings(dicData)
		End Sub


		''' <summary>
		''' Holds the account-list report options, each stored under a "Reports\Kontenliste\" key.
		''' </summary>
		Public Class KontenlisteSettings : Inherits ParentSettings

			Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
				MyBase.New(dicData)
			End Sub


			Private prv_ShowVacPlanned As Boolean = True
			Public Property ShowVacPlanned As Boolean
				Get
					TryGetBoolean("Reports\Kontenliste\ShowVacPlanned", prv_ShowVacPlanned)
					Return prv_ShowVacPlanned
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Kontenliste\ShowVacPlanned", value.ToString)
				End Set
			End Property

			Private prv_ShowVacTotal As Boolean = False
			Public Property ShowVacTotal As Boolean
				Get
					TryGetBoolean("Reports\Kontenliste\ShowVacTotal", prv_ShowVacTotal)
					Return prv_ShowVacTotal
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Kontenliste\ShowVacTotal", value.ToString)
				End Set
			End Property

			Private prv_ShowVacAliq As Boolean = False
			Public Property ShowVacAliq As Boolean
				Get
					TryGetBoolean("Reports\Kontenliste\ShowVacAliq", prv_ShowVacAliq)
					Return prv_ShowVacAliq
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Kontenliste\ShowVacAliq", value.ToString)
				End Set
			End Property

			Private prv_ShowSignatureCol As Boolean = False
			Public Property ShowSignatureCol As Boolean
				Get
					TryGetBoolean("Reports\Kontenliste\ShowSignatureCol", prv_ShowSignatureCol)
					Return prv_ShowSignatureCol
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Kontenliste\ShowSignatureCol", value.ToString)
				End Set
			End Property

			Private prv_ShowNewVacCol As Boolean = True
			Public Property ShowNewVacCol As Boolean
				Get
					TryGetBoolean("Reports\Kontenliste\ShowNewVacCol", prv_ShowNewVacCol)
					Return prv_ShowNewVacCol
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Kontenliste\ShowNewVacCol", value.ToString)
				End Set
			End Property

		End Class

		''' <summary>
		''' Holds the night-duty list options, each stored under a "Reports\Nachtdienstliste\" key.
		''' </summary>
		Public Class NachtdienstlisteSettings : Inherits ParentSettings

			Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
				MyBase.New(dicData)
			End Sub


			Private prv_ShowBD As Boolean = True
			Public Property ShowBD As Boolean
				Get
					TryGetBoolean("Reports\Nachtdienstliste\ShowBD", prv_ShowBD)
					Return prv_ShowBD
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Nachtdienstliste\ShowBD", value.ToString)
				End Set
			End Property

			Private prv_ShowNotes As Boolean = True
			Public Property ShowNotes As Boolean
				Get
					TryGetBoolean("Reports\Nachtdienstliste\ShowNotes", prv_ShowNotes)
					Return prv_ShowNotes
				End Get
				Set(ByVal value As Boolean)
					SetValue("Reports\Nachtdienstliste\ShowNotes", value.ToString)
				End Set
			End Property

		End Class

		''' <summary>
		''' These are assigned by the constructor. They are plain public fields rather than
		''' read-only ones, so callers can reassign them.
		''' </summary>
		Public Kontenliste As KontenlisteSettings,
			 Nachtdienstliste As NachtdienstlisteSettings

	End Class

	''' <summary>
	''' Holds the editor options, each stored under a "TurAbwEdit\" key.
	''' </summary>
	Public Class TurAbwEditSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_LZ_Visible As Boolean = False
		Public Property LZ_Visible As Boolean
			Get
				TryGetBoolean("TurAbwEdit\LZ_Visible", prv_LZ_Visible)
				Return prv_LZ_Visible
			End Get
			Set(ByVal value As Boolean)
				SetValue("TurAbwEdit\LZ_Visible", value.ToString)
			End Set
		End Property

		Private prv_CloseOnSave As Boolean = True
		Public Property CloseOnSave As Boolean
			Get
				TryGetBoolean("TurAbwEdit\CloseOnSave", prv_CloseOnSave)
				Return prv_CloseOnSave
			End Get
			Set(ByVal value As Boolean)
				SetValue("TurAbwEdit\CloseOnSave", value.ToString)
			End Set
		End Property

		Private prv_LoadComGrpTasks As Boolean = False
		Public Property LoadComGrpTasks As Boolean
			Get
				TryGetBoolean("TurAbwEdit\LoadComGrpTasks", prv_LoadComGrpTasks)
				Return prv_LoadComGrpTasks
			End Get
			Set(ByVal value As Boolean)
				SetValue("TurAbwEdit\LoadComGrpTasks", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the absence options under "Abwesenheit\" keys. SollOhneTurnusSettings has the same
	''' property names but different keys, so their values are independent.
	''' </summary>
	Public Class AbwesenheitSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_CommentOnCancel As Boolean = False
		Public Property CommentOnCancel As Boolean
			Get
				TryGetBoolean("Abwesenheit\CommentOnCancel", prv_CommentOnCancel)
				Return prv_CommentOnCancel
			End Get
			Set(ByVal value As Boolean)
				SetValue("Abwesenheit\CommentOnCancel", value.ToString)
			End Set
		End Property

		Private prv_CommentOnOK As Boolean = False
		Public Property CommentOnOK As Boolean
			Get
				TryGetBoolean("Abwesenheit\CommentOnOK", prv_CommentOnOK)
				Return prv_CommentOnOK
			End Get
			Set(ByVal value As Boolean)
				SetValue("Abwesenheit\CommentOnOK", value.ToString)
			End Set
		End Property

		Private prv_StatusFilter As String = String.Empty
		Public Property StatusFilter As String
			Get
				' The field itself is passed here, so the last string read becomes the starting
				' value of the next read.
				TryGetString("Abwesenheit\StatusFilter", prv_StatusFilter)
				Return prv_StatusFilter
			End Get
			Set(ByVal value As String)
				SetValue("Abwesenheit\StatusFilter", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the employee-list options under "Mitarbeiter\" keys, including per-company filters and
	''' the saved sort state.
	''' </summary>
	Public Class MitarbeiterSettings : Inherits ParentSettings

		Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_FunctionsIgnoredFilter As String = String.Empty
		''' <summary>
		''' This is the Default property of this class, so indexing an instance with a company ID
		''' reads this filter. For example, ID 2 uses "Mitarbeiter\FunctionsIgnoredFilter_2", and a
		''' local copy keeps the empty fallback shared by all companies.
		''' </summary>
		Default Public Property FunctionsIgnoredFilter(FirmaID As Integer) As String
			Get
				Dim sFilter As String = prv_FunctionsIgnoredFilter
				TryGetString("Mitarbeiter\FunctionsIgnoredFilter_" & FirmaID, sFilter)
				Return sFilter
			End Get
			Set(ByVal value As String)
				SetValue("Mitarbeiter\FunctionsIgnoredFilter_" & FirmaID, value.ToString)
			End Set
		End Property

		Private prv_DepartmentsIgnoredFilter As String = String.Empty
		''' <summary>
		''' Works like FunctionsIgnoredFilter but is not the Default member, and its keys use the
		''' "Mitarbeiter\DepartmentsIgnoredFilter_" prefix.
		''' </summary>
		Public Property DepartmentsIgnoredFilter(FirmaID As Integer) As String
			Get
				Dim sFilter As String = prv_DepartmentsIgnoredFilter
				TryGetString("Mitarbeiter\DepartmentsIgnoredFilter_" & FirmaID, sFilter)
				Return sFilter
			End Get
			Set(ByVal value As String)
				SetValue("Mitarbeiter\DepartmentsIgnoredFilter_" & FirmaID, value.ToString)
			End Set
		End Property

		Private prv_SortOrder As SortOrder = SortOrder.None
		Public Property SortOrder As SortOrder
			Get
				' The enum is read through an Integer local and converted back with CType,
				' matching the CInt(value) text the setter writes. A stored number that has no
				' matching member still converts without an error.
				Dim s As Integer = prv_SortOrder
				TryGetInteger("Mitarbeiter\SortOrder", s)

				Return CType(s, SortOrder)
			End Get
			Set(ByVal value As SortOrder)
				SetValue("Mitarbeiter\SortOrder", CInt(value).ToString)
			End Set
		End Property

		''' <summary>
		''' This getter returns -1 when no index is stored.
		''' </summary>
		Private prv_SortColumnIndex As Integer = -1
		Public Property SortColumnIndex As Integer
			Get
				TryGetInteger("Mitarbeiter\SortColumnIndex", prv_SortColumnIndex)
				Return prv_SortColumnIndex
			End Get
			Set(ByVal value As Integer)
				SetValue("Mitarbeiter\SortColumnIndex", value.ToString)
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds its options under "SollOhneTurnus\" keys, with the same three properties as
	''' AbwesenheitSettings.
	''' </summary>
	Public Class SollOhneTurnusSettings : Inherits ParentSettings

		Public Sub New(dicData As Dictionary(Of String, SettingsDetails))
			MyBase.New(dicData)
		End Sub


		Private prv_CommentOnCancel As Boolean = False
		Public Property CommentOnCancel As Boolean
			Get
				TryGetBoolean("SollOhneTurnus\CommentOnCancel", prv_CommentOnCancel)
				Return prv_CommentOnCancel
			End Get
			Set(ByVal value As Boolean)
				SetValue("SollOhneTurnus\CommentOnCancel", value.ToString)
			End Set
		End Property

		Private prv_CommentOnOK As Boolean = False
		Public Property CommentOnOK As Boolean
			Get
				TryGetBoolean("SollOhneTurnus\CommentOnOK", prv_CommentOnOK)
				Return prv_CommentOnOK
			End Get
			Set(ByVal value As Boolean)
				SetValue("SollOhneTurnus\CommentOnOK", value.ToString)
			End Set
		End Property

		Private prv_StatusFilter As String = String.Empty
		Public Property StatusFilter As String
			Get
				TryGetString("SollOhneTurnus\StatusFilter", prv_StatusFilter)
				Return prv_StatusFilter
			End Get
			Set(ByVal value As String)
				SetValue("SollOhneTurnus\StatusFilter", value.ToString)
			End Set
		End Property

		''' <summary>
		''' StatusFilter_Rep is a second status filter with its own key and its own empty default,
		''' so setting it never changes StatusFilter.
		''' </summary>
		Private prv_StatusFilter_Rep As String = String.Empty
		Public Property StatusFilter_Rep As String
			Get
				TryGetString("SollOhneTurnus\StatusFilter_Rep", prv_StatusFilter_Rep)
				Return prv_StatusFilter_Rep
			End Get
			Set(ByVal value As String)
				SetValue("SollOhneTurnus\StatusFilter_Rep", value.ToString)
			End Set
		End Property

	End Class

End Namespace
