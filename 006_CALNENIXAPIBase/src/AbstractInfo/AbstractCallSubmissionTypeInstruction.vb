' A new submission type instruction defaults its language to the primary language of the default
' country set for the current business organization.
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core

Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCallSubmissionTypeInstruction
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeInstruction

#Region "Constructors"

		''' <summary>
		''' The base parameterless constructor still runs implicitly.
		''' </summary>
		Public Sub New()

		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

		''' <summary>
		''' The lookup goes from BusinessContext.OrgId to the organization's default country code,
		''' then to that country's primary language. Both come from the cached application data.
		''' </summary>
		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()
            'Intialize to default country language
            Dim defaultCountry As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
            'set the primary language as default
            Language = CachedApplicationData.ApplicationDataCache.Country(defaultCountry).PrimaryLanguageString
        End Sub
		
	End Class
End Namespace
