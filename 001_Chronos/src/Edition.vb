' Caches the company's software edition, contract type and demo end date in shared fields that
' Load fills from a query. The query is for the logged-on user's company or, before logon, the
' database's company. The read-only properties only return what the last Load stored, so Load must
' run before Current, IsDemo or the checks give meaningful results. CheckSilent compares the
' cached edition with a required one, and Check adds a prompt that can open the edition comparison
' dialog.
Imports Base.Table

Public NotInheritable Class Edition
    Private Shared prv_Current As SoftwareEdition
	Private Shared prv_CompanyLinkActive As Boolean
    ''' <summary>
    ''' Holds the raw contract value cast to the admin panel's enum and is set only by Load.
    ''' </summary>
    Private Shared ContractType As frmAdminPanel.enContractType
    Private Shared prv_DemoEndDate As Date

    Public Shared ReadOnly Property Current As SoftwareEdition
        Get
            Return Edition.prv_Current
        End Get
    End Property

    Public Shared ReadOnly Property CompanyLinkActive As Boolean
        Get
            Return prv_CompanyLinkActive
        End Get
    End Property

    Public Shared ReadOnly Property IsDemo As Boolean
        Get
            Return Edition.ContractType = frmAdminPanel.enContractType.Demo
        End Get
    End Property

    Public Shared ReadOnly Property DemoEndDate As Date
        Get
            Return prv_DemoEndDate
        End Get
    End Property

    Public Shared ReadOnly Property IsDemoOutDated As Boolean
        Get
            ' Now.Date drops the time, so on the end date itself the demo still counts as valid
            ' and only expires from the next day.
            Return Edition.ContractType = frmAdminPanel.enContractType.Demo AndAlso
                DemoEndDate < Now.Date
        End Get
    End Property

    Public Shared Function Load() As SoftwareEdition
        Dim editionResult As Chronos.Query.Firma.mdlQuery_Firma.GetSoftwareEditionResult = Chronos.Query.Firma.GetSoftwareEdition(If(CurrentUser.IsLoggedOn, CurrentUser.CompanyID, Base.Database.Database.CompanyID()))
        ' When the query returns nothing, the previous edition values stay in place, while the
        ' company link flag below is refreshed either way.
        If editionResult IsNot Nothing Then
            Edition.prv_Current = editionResult.Edition
            Edition.ContractType = CType(editionResult.ContractType, frmAdminPanel.enContractType)
            Edition.prv_DemoEndDate = editionResult.DemoEndDate
        End If

		prv_CompanyLinkActive = Chronos.Query.Firma.GetCompanyLinkActive(If(CurrentUser.IsLoggedOn, CurrentUser.CompanyID, Base.Database.Database.CompanyID()))

		Return Edition.Current
	End Function

	Public Shared Function Check(RequiredEdition As SoftwareEdition, Optional strPrefixText As String = "") As Boolean
        ' GodMode overrides the edition requirement, but CheckSilent is still evaluated first.
        Dim result As Boolean = Edition.CheckSilent(RequiredEdition) OrElse GUI.GodMode

        ' The question appears only when the check fails; answering Yes opens the comparison
        ' dialog, but the method still returns False.
        If Not result AndAlso
            DialogResult.Yes = Base.ShowMessage.ShowMessage.Question(
                                        If(strPrefixText.Length > 0, strPrefixText & Environment.NewLine & Environment.NewLine, "") &
                                        "Sie benötigen ApoTimer: " & RequiredEdition.ToString & " um diesen Vorgang fortsetzen zu können.",
                                        "Mehr Informationen anzeigen?",
                                        Base.MessageButtons.YesNo,
                                        Base.MessageDefaultButton.Default) Then

            Dim f As New frmEditionCompare
            f.ShowDialog()
        End If

        Return result
    End Function

    Public Shared Function CheckSilent(RequiredEdition As SoftwareEdition) As Boolean
        Dim CompanyEdition As SoftwareEdition = Current

        ' The comparison relies on enum ordering, where a higher value means a larger edition;
        ' Trial passes every check even when it ranks below the required edition.
        If CompanyEdition >= RequiredEdition Then
            Return True
        ElseIf CompanyEdition = SoftwareEdition.Trial Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
