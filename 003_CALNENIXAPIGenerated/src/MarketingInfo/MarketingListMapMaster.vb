' Defines a serializable business object for one list-mapping record, where all its data
' properties but one read and write a named field through the base class Getter and Setter instead
' of private fields. Most code-valued fields come in pairs: an ICode property holding the code
' object, and a String property that reads the field's text form and, when assigned, resolves the
' text through the current code's List before storing it through the ICode property. Audit values,
' the concurrency id and the two related collections are read-only here. The shared
' PropertyDescriptors method gives data binding the bindable properties in a fixed order, and
' ContainerType ties each instance to its collection type.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MarketingInfo
    ''' <summary>
    ''' The Serializable attribute pairs with the SerializationInfo constructor below so instances
    ''' can be serialized, and the Description attribute exposes a readable name through
    ''' System.ComponentModel.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.Description("Marketing List Map Master")> _
    Public Class MarketingListMapMaster
        Inherits CALNENIX.API.Core.BusinessObject
Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster

#Region "Generated Schema Accessor"

    ''' <summary>
    ''' Backs MarketingProspectSchema directly rather than through Getter; nothing in this class
    ''' assigns it, and being Friend it can only be set from code in the same assembly, so the
    ''' property returns Nothing until that happens.
    ''' </summary>
    Friend _MarketingProspectSchema As CALNENIX.API.MarketingInfo.IMarketingProspects

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates a free-standing instance with no container, row or schema; all setup is left to
        ''' the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' For an object that belongs to a collection but has no existing DataRow yet; the base
        ''' receives Nothing as the row.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow together with the collection that owns it; both
        ''' arguments go to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
End Sub

		''' <summary>
		''' Has the signature the .NET serializer calls when restoring an object from
		''' SerializationInfo, so it must keep these two parameters; only base state is restored,
		''' and _MarketingProspectSchema is not set here.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Names the collection type that holds instances of this class, so base code can reach the
		''' matching MarketingListMapMasters type from any single record.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(MarketingListMapMasters)
			End Get
		End Property
#Region "Generated Public Properties No Code"
		
		''' <summary>
		''' The literal passed to Getter and Setter is the only link to the stored field, so it must
		''' match the field name exactly and also match the entry in the deps list of
		''' PropertyDescriptors, which sorts properties by these names.
		''' </summary>
		Public Overridable Property ListSourceCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ListSourceCode
				Get 
					Return CType(Getter("ListSourceCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("ListSourceCode", Value)
				End Set
		End Property
		
		Public Property ListSourceCodeString() As String
			Get 
				' Unlike the ICode getter, this passes True as Getter's second argument and casts
				' the result to String, giving the field's text form rather than the code object.
				Return CType(Getter("ListSourceCode",True),String)
			End Get
			Set(ByVal Value As String)
				' Resolution starts from the current code object: for a value "X",
				' ListSourceCode.List("X") looks up the entry, ToCodeObject turns it into an
				' ICode, and the assignment goes through the ICode setter to
				' Setter("ListSourceCode", ...). The current ListSourceCode therefore has to be a
				' non-Nothing code object before the string form can be assigned.
				ListSourceCode = ListSourceCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property FileFormatCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.FileFormatCode
				Get 
					Return CType(Getter("FileFormatCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("FileFormatCode", Value)
				End Set
		End Property
		
		''' <summary>
		''' Unlike ListSourceCodeString, this string form is part of the interface, so callers
		''' holding only IMarketingListMapMaster can read and set the file format as text.
		''' </summary>
		Public Property FileFormatCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.FileFormatCodeString
			Get 
				Return CType(Getter("FileFormatCode",True),String)
			End Get
			Set(ByVal Value As String)
				FileFormatCode = FileFormatCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property DelimiterCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.DelimiterCode
				Get 
					Return CType(Getter("DelimiterCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("DelimiterCode", Value)
				End Set
		End Property
		
		Public Property DelimiterCodeString() As String
			Get 
				Return CType(Getter("DelimiterCode",True),String)
			End Get
			Set(ByVal Value As String)
				' Same lookup as the other string setters: the delimiter text is resolved through
				' the existing DelimiterCode's List, so replacing the code needs a code object
				' already present.
				DelimiterCode = DelimiterCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property EnclosedByCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.EnclosedByCode
				Get 
					Return CType(Getter("EnclosedByCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("EnclosedByCode", Value)
				End Set
		End Property
		
		Public Property EnclosedByCodeString() As String
			Get 
				Return CType(Getter("EnclosedByCode",True),String)
			End Get
			Set(ByVal Value As String)
				EnclosedByCode = EnclosedByCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property ListRecordTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ListRecordTypeCode
				Get 
					Return CType(Getter("ListRecordTypeCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("ListRecordTypeCode", Value)
				End Set
		End Property
		
		Public Property ListRecordTypeCodeString() As String
			Get 
				Return CType(Getter("ListRecordTypeCode",True),String)
			End Get
			Set(ByVal Value As String)
				' The record type text is resolved against the list attached to the current
				' ListRecordTypeCode, so only values that list can resolve can be stored this way.
				ListRecordTypeCode = ListRecordTypeCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property IndivCustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.IndivCustomerClassCode
				Get 
					Return CType(Getter("IndivCustomerClassCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("IndivCustomerClassCode", Value)
				End Set
		End Property
		
		Public Property IndivCustomerClassCodeString() As String
			Get 
				Return CType(Getter("IndivCustomerClassCode",True),String)
			End Get
			Set(ByVal Value As String)
				' Customer class and status codes come in individual and company variants, each
				' stored as its own field with its own string form.
				IndivCustomerClassCode = IndivCustomerClassCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property IndivCustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.IndivCustomerStatusCode
				Get 
					Return CType(Getter("IndivCustomerStatusCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("IndivCustomerStatusCode", Value)
				End Set
		End Property
		
		Public Property IndivCustomerStatusCodeString() As String
			Get 
				Return CType(Getter("IndivCustomerStatusCode",True),String)
			End Get
			Set(ByVal Value As String)
				IndivCustomerStatusCode = IndivCustomerStatusCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property CompCustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.CompCustomerClassCode
				Get 
					Return CType(Getter("CompCustomerClassCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("CompCustomerClassCode", Value)
				End Set
		End Property
		
		Public Property CompCustomerClassCodeString() As String
			Get 
				Return CType(Getter("CompCustomerClassCode",True),String)
			End Get
			Set(ByVal Value As String)
				CompCustomerClassCode = CompCustomerClassCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property CompCustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.CompCustomerStatusCode
				Get 
					Return CType(Getter("CompCustomerStatusCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("CompCustomerStatusCode", Value)
				End Set
		End Property
		
		Public Property CompCustomerStatusCodeString() As String
			Get 
				Return CType(Getter("CompCustomerStatusCode",True),String)
			End Get
			Set(ByVal Value As String)
				CompCustomerStatusCode = CompCustomerStatusCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property DateFormatCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.DateFormatCode
				Get 
					Return CType(Getter("DateFormatCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("DateFormatCode", Value)
				End Set
		End Property
		
		Public Property DateFormatCodeString() As String
			Get 
				Return CType(Getter("DateFormatCode",True),String)
			End Get
			Set(ByVal Value As String)
				DateFormatCode = DateFormatCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property RelationshipType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.RelationshipType
				Get 
					Return CType(Getter("RelationshipType"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("RelationshipType", Value)
				End Set
		End Property
		
		''' <summary>
		''' The field name lacks the Code suffix, but it follows the same ICode-plus-string pattern
		''' and, like the other relationship fields, its string form is on the interface.
		''' </summary>
		Public Property RelationshipTypeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.RelationshipTypeString
			Get 
				Return CType(Getter("RelationshipType",True),String)
			End Get
			Set(ByVal Value As String)
				RelationshipType = RelationshipType.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property RelationshipCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.RelationshipCode
				Get 
					Return CType(Getter("RelationshipCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("RelationshipCode", Value)
				End Set
		End Property
		
		Public Property RelationshipCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.RelationshipCodeString
			Get 
				Return CType(Getter("RelationshipCode",True),String)
			End Get
			Set(ByVal Value As String)
				RelationshipCode = RelationshipCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property ReciprocalCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ReciprocalCode
				Get 
					Return CType(Getter("ReciprocalCode"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("ReciprocalCode", Value)
				End Set
		End Property
		
		Public Property ReciprocalCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ReciprocalCodeString
			Get 
				Return CType(Getter("ReciprocalCode",True),String)
			End Get
			Set(ByVal Value As String)
				ReciprocalCode = ReciprocalCode.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property AddressDuplicateCheckFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.AddressDuplicateCheckFlag
				Get 
					' CBool turns a field value of Nothing into False, so a flag that was never
					' set reads as False.
					Return CBool(Getter("AddressDuplicateCheckFlag"))
				End Get
				Set(ByVal Value As Boolean)
					Setter("AddressDuplicateCheckFlag", Value)
				End Set
		End Property
		
		Public Overridable Property IgnoreHeaderFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.IgnoreHeaderFlag
				Get 
					Return CBool(Getter("IgnoreHeaderFlag"))
				End Get
				Set(ByVal Value As Boolean)
					Setter("IgnoreHeaderFlag", Value)
				End Set
		End Property
		
		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ActiveFlag
				Get 
					Return CBool(Getter("ActiveFlag"))
				End Get
				Set(ByVal Value As Boolean)
					Setter("ActiveFlag", Value)
				End Set
		End Property
		
		Public Overridable Property Comments() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.Comments
				Get 
					Return CStr(Getter("Comments"))
				End Get
				Set(ByVal Value As String)
					Setter("Comments", Value)
				End Set
		End Property
		
		''' <summary>
		''' Audit values have no setters here, so callers cannot change who added or changed the
		''' record or when.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.AddedBy
				Get
					Return CStr(Getter("AddedBy"))
				End Get
		End Property
		
		Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.AddedOn
				Get
					' CDate converts a field value of Nothing to the default DateTime value rather
					' than raising an error.
					Return CDate(Getter("AddedOn"))
				End Get
		End Property
		
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ChangedBy
				Get
					Return CStr(Getter("ChangedBy"))
				End Get
		End Property
		
		Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ChangedOn
				Get
					Return CDate(Getter("ChangedOn"))
				End Get
		End Property
		
		''' <summary>
		''' Read-only so callers cannot alter it; CLng turns a value of Nothing into 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ConcurrencyId
				Get
					Return CLng(Getter("ConcurrencyId"))
				End Get
		End Property

		''' <summary>
		''' The child mapping entries come from the base Getter keyed "Details"; the property is
		''' read-only, so callers change the entries through the returned collection rather than by
		''' replacing it.
		''' </summary>
		Public Overridable ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingListMapDetails Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.Details
				Get
					Return CType(Getter("Details"), CALNENIX.API.MarketingInfo.IMarketingListMapDetails)
				End Get
		End Property

		''' <summary>
		''' A plain string field with no code lookup and no string companion.
		''' </summary>
		Public Overridable Property ListCategory() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ListCategory
				Get 	
					Return CStr(Getter("ListCategory"))
				End Get
				Set(ByVal Value As String) 	
					Setter("ListCategory", Value)
				End Set
		End Property

		''' <summary>
		''' The duplicate-check settings use four separate code fields, with prospect and customer
		''' variants for both the API property and the field.
		''' </summary>
		Public Overridable Property ProspectDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ProspectDuplicateCheckAPIProperty
				Get 
					Return CType(Getter("ProspectDuplicateCheckAPIProperty"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("ProspectDuplicateCheckAPIProperty", Value)
				End Set
		End Property
		
		Public Property ProspectDuplicateCheckAPIPropertyString() As String
			Get 
				Return CType(Getter("ProspectDuplicateCheckAPIProperty",True),String)
			End Get
			Set(ByVal Value As String)
				' The current ProspectDuplicateCheckAPIProperty supplies the List used to resolve
				' the text, as with the other code string setters.
				ProspectDuplicateCheckAPIProperty = ProspectDuplicateCheckAPIProperty.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property CustomerDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.CustomerDuplicateCheckAPIProperty
				Get 
					Return CType(Getter("CustomerDuplicateCheckAPIProperty"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("CustomerDuplicateCheckAPIProperty", Value)
				End Set
		End Property
		
		Public Property CustomerDuplicateCheckAPIPropertyString() As String
			Get 
				Return CType(Getter("CustomerDuplicateCheckAPIProperty",True),String)
			End Get
			Set(ByVal Value As String)
				CustomerDuplicateCheckAPIProperty = CustomerDuplicateCheckAPIProperty.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property ProspectDuplicateCheckField() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.ProspectDuplicateCheckField
				Get 
					Return CType(Getter("ProspectDuplicateCheckField"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("ProspectDuplicateCheckField", Value)
				End Set
		End Property
		
		Public Property ProspectDuplicateCheckFieldString() As String
			Get 
				Return CType(Getter("ProspectDuplicateCheckField",True),String)
			End Get
			Set(ByVal Value As String)
				ProspectDuplicateCheckField = ProspectDuplicateCheckField.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property CustomerDuplicateCheckField() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.CustomerDuplicateCheckField
				Get 
					Return CType(Getter("CustomerDuplicateCheckField"), CALNENIX.API.Core.ICode)
				End Get
				Set(ByVal Value As CALNENIX.API.Core.ICode)
					Setter("CustomerDuplicateCheckField", Value)
				End Set
		End Property
		
		Public Property CustomerDuplicateCheckFieldString() As String
			Get 
				Return CType(Getter("CustomerDuplicateCheckField",True),String)
			End Get
			Set(ByVal Value As String)
				CustomerDuplicateCheckField = CustomerDuplicateCheckField.List(Value).ToCodeObject
			End Set
		End Property
		
		''' <summary>
		''' Related list masters are exposed read-only through the same Getter mechanism and are not
		''' in the deps list, so PropertyDescriptors does not give them a fixed position.
		''' </summary>
		Public Overridable ReadOnly Property MarketingListMasters() As CALNENIX.API.MarketingInfo.IMarketingListMasters Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.MarketingListMasters
				Get
					Return CType(Getter("MarketingListMasters"), CALNENIX.API.MarketingInfo.IMarketingListMasters)
				End Get
		End Property

		''' <summary>
		''' The only data property not served by Getter; it returns the Friend field as it stands.
		''' </summary>
		Public Overridable ReadOnly Property MarketingProspectSchema() As CALNENIX.API.MarketingInfo.IMarketingProspects Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.MarketingProspectSchema
				Get
					Return _MarketingProspectSchema
				End Get
		End Property

#End Region

#Region "Generated ONE Relations No Code"

#End Region

#Region "Generated MANY Relations No Code"

#End Region

		''' <summary>
		''' This member always throws NotImplementedException, so callers need an override that
		''' replaces it.
		''' </summary>
		Public Overridable Sub PopulateTable() Implements CALNENIX.API.MarketingInfo.IMarketingListMapMaster.PopulateTable
  	Throw New NotImplementedException(" PopulateTable is not implemeted in the generated layer.  Please use the base layer method.")
	  End Sub

		''' <summary>
		''' Shadows hides a base member of the same name, so the result depends on the static type
		''' it is called through. Being Shared, it describes the type rather than an instance.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim v() As System.Attribute
			' 27 field names giving the display order; none of the String companions, Details,
			' MarketingListMasters or MarketingProspectSchema are listed.
			Dim deps() As String = {"ListSourceCode", _
														"FileFormatCode", _
														"DelimiterCode", _
														"EnclosedByCode", _
														"ListRecordTypeCode", _
														"IndivCustomerClassCode", _
														"IndivCustomerStatusCode", _
														"CompCustomerClassCode", _
														"CompCustomerStatusCode", _
														"DateFormatCode", _
														"RelationshipType", _
														"RelationshipCode", _
														"ReciprocalCode", _
														"AddressDuplicateCheckFlag", _
														"IgnoreHeaderFlag", _
														"ActiveFlag", _
														"Comments", _
														"AddedBy", _
														"AddedOn", _
														"ChangedBy", _
														"ChangedOn", _
														"ConcurrencyId", _
														"ListCategory", _
														"ProspectDuplicateCheckAPIProperty", _
														"CustomerDuplicateCheckAPIProperty", _
														"ProspectDuplicateCheckField", _
														"CustomerDuplicateCheckField"}
			' ReDim sizes the attribute filter to exactly one element before it is filled.
			ReDim v(0)
			v(0)=New System.ComponentModel.BindableAttribute(True)
			' The type is resolved from the interface through GetAPITypeForInterface rather than
			' taken from this class, and the single Bindable(True) attribute is passed to the type
			' cache as the filter.
			Dim col As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListMapMaster)), v)
			' PropertyDescriptorCollection.Sort puts the names in deps first, in the given order,
			' followed by any remaining descriptors in the collection's default order.
			Return col.Sort(deps)
		End Function
End Class
End Namespace
