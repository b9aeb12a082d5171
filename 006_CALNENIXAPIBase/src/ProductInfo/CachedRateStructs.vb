Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.AccountingEntryInfo
Imports CALNENIX.Enumerations.ProductInfo
Imports CALNENIX.Enumerations.PS

Imports CALNENIX.API.Generated.PersonaSecurityInfo

Namespace ProductInfo
	''' <summary>
	''' iCachedRateStructs 
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> _
	Public Class CachedRateStructs
		Inherits RateStructures


#Region "Constructors"
		''' <summary>
		''' Serialization Constructor
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Create (New...)
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Find -- All
		''' </summary>
		''' <param name="OrgId">Org ID</param>
		''' <param name="OrgUnitId">Org Unit ID</param>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Loads the rate structures for the given organization and unit through the base
			' constructor.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

        ''' <summary>
        ''' Used for creating new rate structures.
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <param name="ParentObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)

        End Sub

#End Region

#Region "Schema..."

#Region "Constants..."
#End Region

#Region "Properties..."
#End Region
#Region "Relationships..."
#End Region
#End Region

#Region "Methods..."
		''' <summary>
		''' Because this override does nothing, the base fill for the current organization never
		''' runs here. Callers that rely on that fill to load or refilter rates get nothing from
		''' this class.
		''' </summary>
		Protected Overrides Sub FillRateStructureForCurrentOrganization(ForceFill As Boolean, ResetFilter As Boolean)
			'Intentionally empty. The base method fires some filters in a condition and for rate codes that are sorted by dates this causes the OnFilter collection method to fire 
			'     otherwise would not fire...this then causes problems with SortAndApplyRowFilter from displaying the correct row by setting the rowfilter with the pkey when siliently filtering.
		End Sub


#End Region ' Methods...

	End Class 'CachedRateStructs

End Namespace
