Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared.CalnenixEnumerations
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo
	''' <summary>
	''' Table MembershipDirSetup 
	''' </summary>
	<Serializable(), Description("Membership Dir Setup")> _
	Public Class MembershipDirSetup
		Inherits BusinessObject
		Implements IMembershipDirSetup

#Region " Constructors "

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passing Nothing for the row starts a record with no existing data, owned by the
			' given collection.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates a new instance of the class from previously serialized data.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Builds the object over an existing DataRow held by the given collection.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates a new business object with no business object collection.
		''' </summary>
		''' <param name="Schema">The schema of the current business object.</param>
		Public Sub New(ByVal Schema As ISchema)
			' For use without a collection; the schema alone describes the fields.
			MyBase.new(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' This signature is the one the serialization runtime calls when rebuilding a
			' Serializable type that handles its own data. Removing it stops such deserialization.
			MyBase.New(info, context)
		End Sub

#End Region

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Names the collection type that holds these records; it should stay in step with
				' MembershipDirSetupList.
				Return GetType(MembershipDirSetupList)
			End Get
		End Property

		''' <summary>
		''' (Primary Key) 
		''' </summary>
		Public Overridable Property MembershipDirSetupId As Long Implements IMembershipDirSetup.MembershipDirSetupId
			Get
				' Every accessor reads and writes by string key. The key, not the property name,
				' ties the value to its stored field. Renaming a property without its key, or the
				' other way round, breaks the mapping while still compiling.
				Return Getter("MembershipDirSetupId")
			End Get
			Set (ByVal Value As Long)
				Setter("MembershipDirSetupId", Value)
			End Set
		End Property

		''' <summary>
		''' Directory Title 
		''' </summary>
		Public Overridable Property DirectoryTitle As String Implements IMembershipDirSetup.DirectoryTitle
			Get
				Return Getter("DirectoryTitle")
			End Get
			Set (ByVal Value As String)
				Setter("DirectoryTitle", Value)
			End Set
		End Property

		''' <summary>
		''' Search Stored Procedure Name 
		''' </summary>
		Public Overridable Property SearchSpName As String Implements IMembershipDirSetup.SearchSpName
			Get
				Return Getter("SearchSpName")
			End Get
			Set (ByVal Value As String)
				Setter("SearchSpName", Value)
			End Set
		End Property

		''' <summary>
		''' Detail Stored Procedure Name 
		''' </summary>
		Public Overridable Property DetailSpName As String Implements IMembershipDirSetup.DetailSpName
			Get
				Return Getter("DetailSpName")
			End Get
			Set (ByVal Value As String)
				Setter("DetailSpName", Value)
			End Set
		End Property

		''' <summary>
		''' Ghost Text 
		''' </summary>
		Public Overridable Property GhostText As String Implements IMembershipDirSetup.GhostText
			Get
				Return Getter("GhostText")
			End Get
			Set (ByVal Value As String)
				Setter("GhostText", Value)
			End Set
		End Property

		''' <summary>
		''' Go Button Text 
		''' </summary>
		Public Overridable Property GobuttonText As String Implements IMembershipDirSetup.GobuttonText
			Get
				Return Getter("GobuttonText")
			End Get
			Set (ByVal Value As String)
				Setter("GobuttonText", Value)
			End Set
		End Property

		''' <summary>
		''' Max Results Per Search 
		''' </summary>
		Public Overridable Property MaxResultsPerSearch As Integer Implements IMembershipDirSetup.MaxResultsPerSearch
			Get
				Return Getter("MaxResultsPerSearch")
			End Get
			Set (ByVal Value As Integer)
				Setter("MaxResultsPerSearch", Value)
			End Set
		End Property

		''' <summary>
		''' LocationSearch  Flag 
		''' </summary>
		Public Overridable Property LocationSearchFlag As Boolean Implements IMembershipDirSetup.LocationSearchFlag
			Get
				Return Getter("LocationSearchFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("LocationSearchFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Search Options Flag 
		''' </summary>
		Public Overridable Property IncludeSearchOptionsFlag As Boolean Implements IMembershipDirSetup.IncludeSearchOptionsFlag
			Get
				Return Getter("IncludeSearchOptionsFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("IncludeSearchOptionsFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Auto Search Flag 
		''' </summary>
		Public Overridable Property AutoSearchFlag As Boolean Implements IMembershipDirSetup.AutoSearchFlag
			Get
				Return Getter("AutoSearchFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("AutoSearchFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Added By 
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements IMembershipDirSetup.AddedBy
			Get
				' No Setter is exposed, so callers cannot set the audit fields (AddedBy through
				' ConcurrencyId) through this class.
				Return Getter("AddedBy")
			End Get
		End Property

		''' <summary>
		''' Added On 
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date Implements IMembershipDirSetup.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		''' <summary>
		''' Changed By 
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy As String Implements IMembershipDirSetup.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		''' <summary>
		''' Changed On 
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn As Date Implements IMembershipDirSetup.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		''' <summary>
		''' Concurrency Id of the record. 
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As String Implements IMembershipDirSetup.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

		''' <summary>
		''' Encrypt Query String Flag 
		''' </summary>
		Public Overridable Property EncryptQueryStringFlag As Boolean Implements IMembershipDirSetup.EncryptQueryStringFlag
			Get
				Return Getter("EncryptQueryStringFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("EncryptQueryStringFlag", Value)
			End Set
		End Property

		''' <summary>
		''' 1:M association to MembershipDirSetupSearches 
		''' </summary>
		Public Overridable ReadOnly Property SearchParameterList As IMembershipDirSetupSearches Implements IMembershipDirSetup.SearchParameterList
			Get
				' Read-only, so callers change the rows of the child list and cannot swap the list
				' itself.
				Return Getter("SearchParameterList")
			End Get
		End Property

		''' <summary>
		''' 1:M association to MembershipDirSetupResults 
		''' </summary>
		Public Overridable ReadOnly Property ResultParameterList As IMembershipDirSetupResults Implements IMembershipDirSetup.ResultParameterList
			Get
				Return Getter("ResultParameterList")
			End Get
		End Property

		''' <summary>
		''' Directory Code 
		''' </summary>
		Public Overridable Property DirectoryCode As String Implements IMembershipDirSetup.DirectoryCode
			Get
				Return Getter("DirectoryCode")
			End Get
			Set (ByVal Value As String)
				Setter("DirectoryCode", Value)
			End Set
		End Property

		''' <summary>
		''' Directory Description 
		''' </summary>
		Public Overridable Property DirectoryDescription As String Implements IMembershipDirSetup.DirectoryDescription
			Get
				Return Getter("DirectoryDescription")
			End Get
			Set (ByVal Value As String)
				Setter("DirectoryDescription", Value)
			End Set
		End Property

		''' <summary>
		''' No Results Message Text 
		''' </summary>
		Public Overridable Property NoResultsMessageText As String Implements IMembershipDirSetup.NoResultsMessageText
			Get
				Return Getter("NoResultsMessageText")
			End Get
			Set (ByVal Value As String)
				Setter("NoResultsMessageText", Value)
			End Set
		End Property

		''' <summary>
		''' 1:M association to MembershipDirSetupDetailSections 
		''' </summary>
		Public Overridable ReadOnly Property DetailSectionParameterList As IMembershipDirSetupDetailSections Implements IMembershipDirSetup.DetailSectionParameterList
			Get
				Return Getter("DetailSectionParameterList")
			End Get
		End Property

		''' <summary>
		''' Organization Id 
		''' </summary>
		Public Overridable Property OrganizationId As String Implements IMembershipDirSetup.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
			Set (ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' Organization Unit Id 
		''' </summary>
		Public Overridable Property OrganizationUnitId As String Implements IMembershipDirSetup.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set (ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Publish To Web Flag 
		''' </summary>
		Public Overridable Property PublishToWebFlag As Boolean Implements IMembershipDirSetup.PublishToWebFlag
			Get
				Return Getter("PublishToWebFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("PublishToWebFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Limit Access Flag 
		''' </summary>
		Public Overridable Property LimitAccessFlag As Boolean Implements IMembershipDirSetup.LimitAccessFlag
			Get
				Return Getter("LimitAccessFlag")
			End Get
			Set (ByVal Value As Boolean)
				Setter("LimitAccessFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Access Limit Window 
		''' </summary>
		Public Overridable Property AccessLimitWindow As Long Implements IMembershipDirSetup.AccessLimitWindow
			Get
				Return Getter("AccessLimitWindow")
			End Get
			Set (ByVal Value As Long)
				Setter("AccessLimitWindow", Value)
			End Set
		End Property

		''' <summary>
		''' Access Limit Count 
		''' </summary>
		Public Overridable Property AccessLimitCount As Integer Implements IMembershipDirSetup.AccessLimitCount
			Get
				Return Getter("AccessLimitCount")
			End Get
			Set (ByVal Value As Integer)
				Setter("AccessLimitCount", Value)
			End Set
		End Property

		''' <summary>
		''' Access Denied Error Message 
		''' </summary>
		Public Overridable Property AccessDeniedErrorMessage As String Implements IMembershipDirSetup.AccessDeniedErrorMessage
			Get
				Return Getter("AccessDeniedErrorMessage")
			End Get
			Set (ByVal Value As String)
				Setter("AccessDeniedErrorMessage", Value)
			End Set
		End Property

		''' <summary>
		''' Adds the default search and result parameters.
		''' </summary>
		Public Overridable Function AddDefaultSearchandResultParameters() As Boolean Implements IMembershipDirSetup.AddDefaultSearchandResultParameters
			' This layer always throws. A call only succeeds on a derived type that overrides this
			' method, so code holding the interface must get such a type.
			Throw New NotImplementedException(" AddDefaultSearchandResultParameters is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Synchronizes the search and result parameters between Directory Search Fields and Directory Search Results.
		''' </summary>
		Public Overridable Sub SyncDirectorySetup() Implements IMembershipDirSetup.SyncDirectorySetup
			' Same as above: this sub always throws here, and only an override can run a sync.
			Throw New NotImplementedException(" SyncDirectorySetup is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Adds the default detail parameters.
		''' </summary>
		Public Overridable Function AddDefaultDetailParameters() As Boolean Implements IMembershipDirSetup.AddDefaultDetailParameters
			' Always throws at this level; only an override can add the default detail parameters.
			Throw New NotImplementedException(" AddDefaultDetailParameters is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Publishes to web.
		''' </summary>
		Public Overridable Sub PublishToWeb() Implements IMembershipDirSetup.PublishToWeb
			' Always throws at this level; only an override can publish.
			Throw New NotImplementedException(" PublishToWeb is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Shared, so a designer or grid can get the bindable columns without an instance. The
		''' properties come from the type mapped to IMembershipDirSetup rather than from this class
		''' directly.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' This array sets only display order, not membership. The three association lists are
			' not named, so if they pass the filter they follow the listed fields. Keep these
			' strings equal to the property names, because a misspelt entry is passed over without
			' any error.
			Dim propList() As String = {"MembershipDirSetupId",  _
						"DirectoryTitle",  _
						"SearchSpName",  _
						"DetailSpName",  _
						"GhostText",  _
						"GobuttonText",  _
						"MaxResultsPerSearch",  _
						"LocationSearchFlag",  _
						"IncludeSearchOptionsFlag",  _
						"AutoSearchFlag",  _
						"AddedBy",  _
						"AddedOn",  _
						"ChangedBy",  _
						"ChangedOn",  _
						"ConcurrencyId",  _
						"EncryptQueryStringFlag",  _
						"DirectoryCode",  _
						"DirectoryDescription",  _
						"NoResultsMessageText",  _
						"OrganizationId",  _
						"OrganizationUnitId",  _
						"PublishToWebFlag",  _
						"LimitAccessFlag",  _
						"AccessLimitWindow",  _
						"AccessLimitCount",  _
						"AccessDeniedErrorMessage"}
			' Only properties marked Bindable(True) are kept. A name in propList whose property
			' lacks the attribute does not appear in the result.
			Dim attrList() As Attribute = {New BindableAttribute(True)}

			'This filters the properties and extended properties by Attributes.
			Dim filteredPropertyList As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IMembershipDirSetup)), attrList)
			' Sort returns a new collection and does not reorder filteredPropertyList. Names in
			' propList come first in that order, and the remaining descriptors follow in default
			' order. A listed name that failed the filter is skipped.
			Return filteredPropertyList.Sort(propList)

		End Function

	End Class
End Namespace
