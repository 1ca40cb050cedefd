''' <summary>
''' Loads job rows from the query module into change-tracked Job items, lets callers edit, save and
''' delete them, and wraps lists of them in a JobCollection for lookup. ByCompany and ByCompanyGroup
''' each fetch a table, pass every row through ParseItem and wrap the resulting BindingList. A
''' setter that receives a different value marks the item modified, so ParseItem ends with
''' SetUnchanged. Save then writes back only items whose state is not Unchanged. Competence adds
''' nothing to its base class.
''' </summary>
Public Class Competence
    Inherits Base.BindingListItem
End Class

''' <summary>
''' Each property setter returns early when the value is equal. Otherwise it calls SetModified and
''' raises PropertyChanged with the property name, so bound controls refresh and Save knows there is
''' something to write.
''' </summary>
Public Class Job
    Inherits Base.BindingListItem

    ''' <summary>
    ''' Columns are read by position, so the query's column order 0 to 18 must match these indexes.
    ''' The flag columns 4 and 11 to 18 become True only when they hold exactly 1, and any other
    ''' number gives False. Columns 2, 3 and 9 use ToString, so a DBNull there becomes an empty
    ''' string. The other unguarded columns are converted directly and need non-null values.
    ''' </summary>
    Public Shared Sub ParseItem(ByVal r As System.Data.DataRow, ByVal item As Job)
        item.Id = r(0)
        item.CompanyId = r(1)
        item.Name = r(2).ToString
        item.Kurz = r(3).ToString
        item.ShowKurz = (CInt(r(4)) = 1)

        item.MinAnzMode = r(5)
        item.MinAnz = r(6)
        ' Nothing for a TimeSpan is TimeSpan.Zero, so a null bound reads back as 00:00 and is
        ' passed to SetTaetigkeit as that value.
        item.MinAnzAdvancedFrom = If(IsDBNull(r(7)), Nothing, CType(r(7), TimeSpan))
        item.MinAnzAdvancedTo = If(IsDBNull(r(8)), Nothing, CType(r(8), TimeSpan))
        item.MinAnzAdvanced = r(9).ToString

        ' Column 10 holds the ARGB integer that Save writes back through Color.ToArgb, so the
        ' colour round-trips including alpha.
        item.Color = Color.FromArgb(r(10))
        item.ForceColor = (CInt(r(11)) = 1)
        item.Visible = (CInt(r(12)) = 1)
        item.Bereitschaft = (CInt(r(13)) = 1)
        item.Allin = (CInt(r(14)) = 1)
        item.PayoutLZ = (CInt(r(15)) = 1)
        item.IgnoreOverlap = (CInt(r(16)) = 1)
        item.Turnus1 = (CInt(r(17)) = 1)
        item.ShowKurzInPlaner = (CInt(r(18)) = 1)

        ' Clears the modified state that the property assignments above have just set, so a
        ' freshly loaded item counts as unchanged.
        item.SetUnchanged()
    End Sub

    ''' <summary>
    ''' Builds one Job per row of the company's table. An empty table yields an empty collection,
    ''' not Nothing.
    ''' </summary>
    Public Shared Function ByCompany(ByVal companyId As Integer) As JobCollection
        Dim t As System.Data.DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetTaetigkeiten(companyId)

        Dim erg As New ComponentModel.BindingList(Of Job)
        Dim item As Job
        For Each r As System.Data.DataRow In t.Rows
            item = New Job
            ParseItem(r, item)
            erg.Add(item)
        Next

        Return New JobCollection(erg)
    End Function

    ''' <summary>
    ''' Works like ByCompany but uses the company-group query, and both share ParseItem. Changes to
    ''' row mapping belong there.
    ''' </summary>
    Public Shared Function ByCompanyGroup(ByVal companyId As Integer) As JobCollection
        Dim t As System.Data.DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetTaetigkeiten_CompanyGroup(companyId)

        Dim erg As New ComponentModel.BindingList(Of Job)
        Dim item As Job
        For Each r As System.Data.DataRow In t.Rows
            item = New Job
            ParseItem(r, item)
            erg.Add(item)
        Next

        Return New JobCollection(erg)
    End Function

#Region "Properties"

    Private prv_Id As Integer
    Public Property Id As Integer
        Get
            Return (prv_Id)
        End Get
        Set(value As Integer)
            If prv_Id = value Then Exit Property
            prv_Id = value
            SetModified()
            RaisePropertyChanged("Id")
        End Set
    End Property

    Private prv_CompanyId As Integer
    Public Property CompanyId As Integer
        Get
            Return (prv_CompanyId)
        End Get
        Set(value As Integer)
            If prv_CompanyId = value Then Exit Property
            prv_CompanyId = value
            SetModified()
            RaisePropertyChanged("CompanyId")
        End Set
    End Property

    Private prv_Name As String = String.Empty
    Public Property Name As String
        Get
            Return (prv_Name)
        End Get
        Set(value As String)
            ' VB string equality treats Nothing and an empty string as equal, so switching between
            ' them does not mark the item modified.
            If prv_Name = value Then Exit Property
            prv_Name = value
            SetModified()
            RaisePropertyChanged("Name")
        End Set
    End Property

    Private prv_Kurz As String = String.Empty
    Public Property Kurz As String
        Get
            Return (prv_Kurz)
        End Get
        Set(value As String)
            If prv_Kurz = value Then Exit Property
            prv_Kurz = value
            SetModified()
            RaisePropertyChanged("Kurz")
        End Set
    End Property

    Private prv_ShowKurz As Boolean
    Public Property ShowKurz As Boolean
        Get
            Return (prv_ShowKurz)
        End Get
        Set(value As Boolean)
            If prv_ShowKurz = value Then Exit Property
            prv_ShowKurz = value
            SetModified()
            RaisePropertyChanged("ShowKurz")
        End Set
    End Property

    Private prv_MinAnzMode As TimeWalker.MinAnzMode
    Public Property MinAnzMode As TimeWalker.MinAnzMode
        Get
            Return (prv_MinAnzMode)
        End Get
        Set(value As TimeWalker.MinAnzMode)
            If prv_MinAnzMode = value Then Exit Property
            prv_MinAnzMode = value
            SetModified()
            RaisePropertyChanged("MinAnzMode")
        End Set
    End Property

    Private prv_MinAnz As Integer
    Public Property MinAnz As Integer
        Get
            Return (prv_MinAnz)
        End Get
        Set(value As Integer)
            If prv_MinAnz = value Then Exit Property
            prv_MinAnz = value
            SetModified()
            RaisePropertyChanged("MinAnz")
        End Set
    End Property

    Private prv_MinAnzAdvancedFrom As TimeSpan
    Public Property MinAnzAdvancedFrom As TimeSpan
        Get
            Return (prv_MinAnzAdvancedFrom)
        End Get
        Set(value As TimeSpan)
            If prv_MinAnzAdvancedFrom = value Then Exit Property
            prv_MinAnzAdvancedFrom = value
            SetModified()
            RaisePropertyChanged("MinAnzAdvancedFrom")
        End Set
    End Property

    Private prv_MinAnzAdvancedTo As TimeSpan
    Public Property MinAnzAdvancedTo As TimeSpan
        Get
            Return (prv_MinAnzAdvancedTo)
        End Get
        Set(value As TimeSpan)
            If prv_MinAnzAdvancedTo = value Then Exit Property
            prv_MinAnzAdvancedTo = value
            SetModified()
            RaisePropertyChanged("MinAnzAdvancedTo")
        End Set
    End Property

    ''' <summary>
    ''' Unlike Name and Kurz, this field has no initializer and starts as Nothing until ParseItem or
    ''' a caller sets it.
    ''' </summary>
    Private prv_MinAnzAdvanced As String
    Public Property MinAnzAdvanced As String
        Get
            Return (prv_MinAnzAdvanced)
        End Get
        Set(value As String)
            If prv_MinAnzAdvanced = value Then Exit Property
            prv_MinAnzAdvanced = value
            SetModified()
            RaisePropertyChanged("MinAnzAdvanced")
        End Set
    End Property

    Private prv_Color As Color
    Public Property Color As Color
        Get
            Return prv_Color
        End Get
        Set(value As Color)
            If prv_Color = value Then Exit Property
            prv_Color = value
            SetModified()
            RaisePropertyChanged("Color")
        End Set
    End Property

    Private prv_ForceColor As Boolean
    Public Property ForceColor As Boolean
        Get
            Return (prv_ForceColor)
        End Get
        Set(value As Boolean)
            If prv_ForceColor = value Then Exit Property
            prv_ForceColor = value
            SetModified()
            RaisePropertyChanged("ForceColor")
        End Set
    End Property

    Private prv_Visible As Boolean
    Public Property Visible As Boolean
        Get
            Return (prv_Visible)
        End Get
        Set(value As Boolean)
            If prv_Visible = value Then Exit Property
            prv_Visible = value
            SetModified()
            RaisePropertyChanged("Visible")
        End Set
    End Property

    Private prv_Bereitschaft As Boolean
    Public Property Bereitschaft As Boolean
        Get
            Return (prv_Bereitschaft)
        End Get
        Set(value As Boolean)
            If prv_Bereitschaft = value Then Exit Property
            prv_Bereitschaft = value
            SetModified()
            RaisePropertyChanged("Bereitschaft")
        End Set
    End Property

    ''' <summary>
    ''' The backing field is spelled prv_AllIn, but the property and the notified name are Allin.
    ''' Bindings match on the string passed to RaisePropertyChanged.
    ''' </summary>
    Private prv_AllIn As Boolean
    Public Property Allin As Boolean
        Get
            Return (prv_AllIn)
        End Get
        Set(value As Boolean)
            If prv_AllIn = value Then Exit Property
            prv_AllIn = value
            SetModified()
            RaisePropertyChanged("Allin")
        End Set
    End Property

    Private prv_PayoutLZ As Boolean
    Public Property PayoutLZ As Boolean
        Get
            Return (prv_PayoutLZ)
        End Get
        Set(value As Boolean)
            If prv_PayoutLZ = value Then Exit Property
            prv_PayoutLZ = value
            SetModified()
            RaisePropertyChanged("PayoutLZ")
        End Set
    End Property

    Private prv_IgnoreOverlap As Boolean
    Public Property IgnoreOverlap As Boolean
        Get
            Return (prv_IgnoreOverlap)
        End Get
        Set(value As Boolean)
            If prv_IgnoreOverlap = value Then Exit Property
            prv_IgnoreOverlap = value
            SetModified()
            RaisePropertyChanged("IgnoreOverlap")
        End Set
    End Property

    Private prv_Turnus1 As Boolean
    Public Property Turnus1 As Boolean
        Get
            Return (prv_Turnus1)
        End Get
        Set(value As Boolean)
            If prv_Turnus1 = value Then Exit Property
            prv_Turnus1 = value
            SetModified()
            RaisePropertyChanged("Turnus1")
        End Set
    End Property


    Private prv_ShowKurzInPlaner As Boolean
    Public Property ShowKurzInPlaner As Boolean
        Get
            Return (prv_ShowKurzInPlaner)
        End Get
        Set(value As Boolean)
            If prv_ShowKurzInPlaner = value Then Exit Property
            prv_ShowKurzInPlaner = value
            SetModified()
            RaisePropertyChanged("ShowKurzInPlaner")
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns True without any query call when nothing has changed. Otherwise it passes every
    ''' field, with the colour as an ARGB integer, to SetTaetigkeit. A returned id below 1 counts as
    ''' failure and leaves the item in its modified state, so a later Save tries again.
    ''' </summary>
    Public Function Save() As Boolean
        If State = Base.BindingListItemStates.Unchanged Then Return True

        Dim iJobId As Integer = Query.Mitarbeiter.mdlQuery_Mitarbeiter.SetTaetigkeit(Id, CompanyId, Name, Kurz, ShowKurz,
                                                                                     MinAnzMode, MinAnz, MinAnzAdvancedFrom,
                                                                                     MinAnzAdvancedTo, MinAnzAdvanced,
                                                                                     Color.ToArgb, ForceColor, Visible,
                                                                                     Bereitschaft, Allin, PayoutLZ,
                                                                                     IgnoreOverlap, Turnus1, ShowKurzInPlaner)
        If iJobId < 1 Then Return False
        SetUnchanged()

        Return True
    End Function

    ''' <summary>
    ''' Only an item with a positive Id is removed from the database. An item with Id 0 is just
    ''' marked deleted, and SetDeleted runs in both cases.
    ''' </summary>
    Public Sub Delete()
        If Id > 0 Then Query.Mitarbeiter.mdlQuery_Mitarbeiter.DelTaetigkeit(Id)
        SetDeleted()
    End Sub

End Class

''' <summary>
''' Holds the BindingList given to its constructor, and every lookup scans it in list order.
''' </summary>
Public Class JobCollection

    Private prv_Jobs As ComponentModel.BindingList(Of Job)
    Public ReadOnly Property Jobs() As ComponentModel.BindingList(Of Job)
        Get
            Return prv_Jobs
        End Get
    End Property

    ''' <summary>
    ''' Returns the first job whose Id matches. If none matches, or the list is Nothing or empty, it
    ''' returns a new blank Job with Id 0 instead of Nothing, so callers cannot detect a miss with a
    ''' null check.
    ''' </summary>
    Public Function ById(ByVal Id As Integer) As Job
        If Not Jobs Is Nothing AndAlso Jobs.Count > 0 Then
            For Each t As Job In Jobs
                If t.Id = Id Then Return t
            Next
        End If

        Return New Job
    End Function

    ''' <summary>
    ''' The default is the first job in list order. For example, jobs with Ids 7 then 3 give 7, and
    ''' an empty or missing list gives 0.
    ''' </summary>
    Public Function DefaultJobId() As Integer
        If Not Jobs Is Nothing AndAlso Jobs.Count > 0 Then Return Jobs.First.Id
        Return 0
    End Function

    ''' <summary>
    ''' Keeps the list by reference, so items added to it later are visible through Jobs.
    ''' </summary>
    Public Sub New(ByVal jobs As ComponentModel.BindingList(Of Job))
        Me.prv_Jobs = jobs
    End Sub

End Class
