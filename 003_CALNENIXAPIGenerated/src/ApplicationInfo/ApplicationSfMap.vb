' Exposes one application Sf map record as typed properties, each reading and writing a named
' value through the inherited Getter and Setter, so the base BusinessObject holds the state.
' Code-valued fields come in pairs: an ICode property, and a String property that reads the same
' key in string form and writes by looking the text up in the code's list. The audit fields and
' ModelDetails can only be read here. ContainerType ties the item to the ApplicationSfMaps
' collection, whose schema declares these same property names.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core

Namespace ApplicationInfo

	<Serializable, Description("Application Sf Map")>
	Public Class ApplicationSfMap
		Inherits BusinessObject
		Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing for the row argument, unlike the overload below, which hands a
			' DataRow to the base constructor.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Names the collection type that holds these items; ApplicationSfMaps is the list whose
		''' InitializeSchema describes every key read by the properties below.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(ApplicationSfMaps)
			End Get
		End Property

		Public Overridable Property ApplicationSfMapId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ApplicationSfMapId
			Get
				Return CType(Getter("ApplicationSfMapId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("ApplicationSfMapId", Value)
			End Set
		End Property

		Public Overridable Property MapName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.MapName
			Get
				Return CType(Getter("MapName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MapName", Value)
			End Set
		End Property

		Public Overridable Property MappingSourceType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.MappingSourceType
			Get
				Return CType(Getter("MappingSourceType"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("MappingSourceType", Value)
			End Set
		End Property

		Public Property MappingSourceTypeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.MappingSourceTypeString
			Get
				' Reads the same MappingSourceType key as the property above, but passes the extra
				' True argument and casts the result to String rather than ICode.
				Return CType(Getter("MappingSourceType", True), String)
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the List of the code currently held in
				' MappingSourceType and stores the code object that List.Item returns, so
				' MappingSourceType must already hold a code before this setter runs.
				MappingSourceType = MappingSourceType.List.Item(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' No setter here: AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId can only be
		''' read through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' Child collection of map objects; the collection's schema links it to this record through
		''' matching ApplicationSfMapId values.
		''' </summary>
		Public Overridable ReadOnly Property ModelDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjects Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ModelDetails
			Get
				Return CType(Getter("ModelDetails"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjects)
			End Get
		End Property

		Public Overridable Property LastRunDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.LastRunDate
			Get
				Return CType(Getter("LastRunDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("LastRunDate", Value)
			End Set
		End Property

		Public Overridable Property SourceOfTruthCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.SourceOfTruthCode
			Get
				Return CType(Getter("SourceOfTruthCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("SourceOfTruthCode", Value)
			End Set
		End Property

		Public Property SourceOfTruthCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.SourceOfTruthCodeString
			Get
				Return CType(Getter("SourceOfTruthCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Same lookup pattern as MappingSourceTypeString, so SourceOfTruthCode must
				' already hold a code whose List contains Value.
				SourceOfTruthCode = SourceOfTruthCode.List.Item(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfMap.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Returns the property descriptors in a fixed order. PropertyDescriptorCollection.Sort
		''' puts the names from the members array first, in array order, and places any other
		''' returned entries, such as ModelDetails, after them by name.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim members() As String = New String() {
					  "ApplicationSfMapId",
					  "MapName",
					  "MappingSourceType",
					  "AddedBy",
					  "AddedOn",
					  "ChangedBy",
					  "ChangedOn",
					  "ConcurrencyId",
					  "LastRunDate",
					  "SourceOfTruthCode",
					  "ActiveFlag"
			}

			Dim attributes() As Attribute = New Attribute() {
				New BindableAttribute(True)
			}

			' Describes the registered API type for the interface rather than this class directly,
			' and passes BindableAttribute(True) as the attribute filter.
			Dim props As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMap)), attributes)
			Return props.Sort(members)
		End Function
	End Class
End Namespace
