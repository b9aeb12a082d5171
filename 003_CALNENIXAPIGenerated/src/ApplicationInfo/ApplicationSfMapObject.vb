' Wraps one record that pairs a Personify object with a Salesforce object, exposing its columns as
' typed properties. Nearly every property reads and writes through the base class Getter and
' Setter, keyed by a string equal to the property name, so that string decides which stored value
' is touched. The two Constant properties differ: they return fields held directly on the
' instance. The constructors choose how the base is built: standalone, new inside a collection,
' over an existing DataRow, from a schema alone, or from serialized data. PropertyDescriptors
' gives data binding an ordered list of the bindable properties.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Extensions

Namespace ApplicationInfo

	''' <summary>
	''' Marked Serializable, so the class also carries the SerializationInfo constructor further
	''' down, which deserialization of the type uses.
	''' </summary>
	<Serializable, Description("Application Sf Map Object")>
	Public Class ApplicationSfMapObject
		Inherits BusinessObject
		Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject

		''' <summary>
		''' Plain Friend fields, not values kept by the base Getter and Setter. They start as empty
		''' strings and change only when code in the same assembly assigns them, because this class
		''' never writes them.
		''' </summary>
		Friend _ConstantPersonify As String = String.Empty
		Friend _ConstantSalesforce As String = String.Empty

		''' <summary>
		''' Builds the object with no container collection and no source row.
		''' </summary>
		Public Sub New()
			MyBase.New()

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Contructor that operates in New Mode.  
		''' </summary>
		''' <param name="Container"></param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the base starts with no existing data and the object
			' counts as new inside the given container.
			MyBase.New(Container, Nothing)

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Contructor that operates in Edit Mode.  
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Gives the base an existing DataRow, so the properties below read that row's values
			' and changes are made against it.
			MyBase.New(Container, Row)

		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Contructor that operates in New without a biz object collection holding it.  
		''' </summary>
		''' <param name="Schema"></param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Schema As ISchema)
			' For an object that no collection holds: the base gets only the schema, with no
			' container and no row.
			MyBase.New(Schema)

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor needed for serialization.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Hands the serialized state straight to the base; this class adds no extra serialized
			' state of its own.
			MyBase.New(info, context)

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Defines the container type used in concrete classes
		''' </summary>
		''' -----------------------------------------------------------------------------
		Overrides ReadOnly Property ContainerType() As Type
			Get
				' Ties this item type to ApplicationSfMapObjects, the concrete collection type
				' that holds it.
				Return GetType(ApplicationSfMapObjects)
			End Get
		End Property


#Region "Business Properties and Methods"

#Region "Properties"

		''' <summary>
		''' Each property passes its own name as the key to Getter and Setter. Renaming a property
		''' without changing its key string leaves it bound to the old field.
		''' </summary>
		Public Overridable Property ApplicationSfMapObjectId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ApplicationSfMapObjectId
			Get
				' CType turns the boxed value into Long. If the base returns Nothing, VB turns it
				' into 0, not an exception; in the same way Boolean becomes False and String stays
				' Nothing.
				Return CType(MyBase.Getter("ApplicationSfMapObjectId"), Long)
			End Get
			Set(value As Long)
				MyBase.Setter("ApplicationSfMapObjectId", value)
			End Set
		End Property

		Public Overridable Property ApplicationSfMapId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ApplicationSfMapId
			Get
				Return CType(MyBase.Getter("ApplicationSfMapId"), Long)
			End Get
			Set(value As Long)
				MyBase.Setter("ApplicationSfMapId", value)
			End Set
		End Property

		''' <summary>
		''' Holds the code object, not its text. ObjectSyncTypeCodeString below is the string view
		''' of the same key.
		''' </summary>
		Public Overridable Property ObjectSyncTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ObjectSyncTypeCode
			Get
				Return CType(MyBase.Getter("ObjectSyncTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				MyBase.Setter("ObjectSyncTypeCode", value)
			End Set
		End Property

		''' <summary>
		''' Not Overridable and not part of the interface: a string wrapper over ObjectSyncTypeCode
		''' for callers that work with plain text.
		''' </summary>
		Public Property ObjectSyncTypeCodeString() As String
			Get
				' Calls the two-argument Getter overload with True on the same key and converts
				' the result with CStr, so it returns a string rather than the ICode object.
				Return CStr(Getter("ObjectSyncTypeCode", True))
			End Get
			Set(ByVal Value As String)
				' Takes the list from the current ObjectSyncTypeCode, finds the entry for Value,
				' turns it into a code object and assigns it through the typed property. The
				' current code object must therefore be non-null before this setter runs.
				ObjectSyncTypeCode = ObjectSyncTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property PersonifyObjectName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.PersonifyObjectName
			Get
				Return CType(MyBase.Getter("PersonifyObjectName"), String)
			End Get
			Set(value As String)
				MyBase.Setter("PersonifyObjectName", value)
			End Set
		End Property

		Public Overridable Property SalesforceObjectName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.SalesforceObjectName
			Get
				Return CType(MyBase.Getter("SalesforceObjectName"), String)
			End Get
			Set(value As String)
				MyBase.Setter("SalesforceObjectName", value)
			End Set
		End Property

		Public Overridable Property PersonifyObjectFilter() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.PersonifyObjectFilter
			Get
				Return CType(MyBase.Getter("PersonifyObjectFilter"), String)
			End Get
			Set(value As String)
				MyBase.Setter("PersonifyObjectFilter", value)
			End Set
		End Property

		Public Overridable Property SalesforceObjectFilter() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.SalesforceObjectFilter
			Get
				Return CType(MyBase.Getter("SalesforceObjectFilter"), String)
			End Get
			Set(value As String)
				MyBase.Setter("SalesforceObjectFilter", value)
			End Set
		End Property

		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ActiveFlag
			Get
				Return CType(MyBase.Getter("ActiveFlag"), Boolean)
			End Get
			Set(value As Boolean)
				MyBase.Setter("ActiveFlag", value)
			End Set
		End Property

		Public Overridable Property DisplayOrder() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.DisplayOrder
			Get
				Return CType(MyBase.Getter("DisplayOrder"), Integer)
			End Get
			Set(value As Integer)
				MyBase.Setter("DisplayOrder", value)
			End Set
		End Property

		Public Overridable Property Comment() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.Comment
			Get
				Return CType(MyBase.Getter("Comment"), String)
			End Get
			Set(value As String)
				MyBase.Setter("Comment", value)
			End Set
		End Property

		''' <summary>
		''' The audit properties have getters only, so nothing in this class writes AddedBy,
		''' AddedOn, ChangedBy or ChangedOn.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.AddedBy
			Get
				Return CType(MyBase.Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.AddedOn
			Get
				Return CType(MyBase.Getter("AddedOn"), DateTime)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ChangedBy
			Get
				Return CType(MyBase.Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ChangedOn
			Get
				Return CType(MyBase.Getter("ChangedOn"), DateTime)
			End Get
		End Property

		''' <summary>
		''' Read-only here like the audit values. It comes from the base by key like every other
		''' column.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ConcurrencyId
			Get
				Return CType(MyBase.Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' The child collections below have no setters. Callers change their contents through the
		''' returned objects and never replace them.
		''' </summary>
		Public Overridable ReadOnly Property FieldDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectFields Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.FieldDetails
			Get
				Return CType(MyBase.Getter("FieldDetails"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectFields)
			End Get
		End Property

		Public Overridable ReadOnly Property PersonifyDefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.PersonifyDefaultDetails
			Get
				Return CType(MyBase.Getter("PersonifyDefaultDetails"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults)
			End Get
		End Property

		''' <summary>
		''' Returns the Friend field, not a Getter value, so it is not part of the stored data the
		''' base keeps.
		''' </summary>
		Public Overridable ReadOnly Property ConstantPersonify() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ConstantPersonify
			Get
				Return _ConstantPersonify
			End Get
		End Property

		Public Overridable ReadOnly Property ConstantSalesforce() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ConstantSalesforce
			Get
				Return _ConstantSalesforce
			End Get
		End Property

		''' <summary>
		''' Declared among the child collections, yet it is a plain settable column and sits at
		''' position 15 in the PropertyDescriptors order.
		''' </summary>
		Public Overridable Property ObjectMapName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ObjectMapName
			Get
				Return CType(MyBase.Getter("ObjectMapName"), String)
			End Get
			Set(value As String)
				MyBase.Setter("ObjectMapName", value)
			End Set
		End Property

		Public Overridable ReadOnly Property SalesforceDefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.SalesforceDefaultDetails
			Get
				Return CType(MyBase.Getter("SalesforceDefaultDetails"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults)
			End Get
		End Property

		Public Overridable ReadOnly Property DefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.DefaultDetails
			Get
				Return CType(MyBase.Getter("DefaultDetails"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults)
			End Get
		End Property

		Public Overridable ReadOnly Property DeleteRules() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.DeleteRules
			Get
				Return CType(MyBase.Getter("DeleteRules"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes)
			End Get
		End Property

		''' <summary>
		''' Single rules for each side, read with the same key lookup as the DeleteRules collection
		''' above.
		''' </summary>
		Public Overridable ReadOnly Property PersonifyDeleteRule() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.PersonifyDeleteRule
			Get
				Return CType(MyBase.Getter("PersonifyDeleteRule"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete)
			End Get
		End Property

		Public Overridable ReadOnly Property SalesforceDeleteRule() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.SalesforceDeleteRule
			Get
				Return CType(MyBase.Getter("SalesforceDeleteRule"), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete)
			End Get
		End Property

		''' <summary>
		''' The match fields and MatchingActiveFlag are ordinary keyed columns with both getter and
		''' setter.
		''' </summary>
		Public Overridable Property PersonifyMatchField() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.PersonifyMatchField
			Get
				Return CType(MyBase.Getter("PersonifyMatchField"), String)
			End Get
			Set(value As String)
				MyBase.Setter("PersonifyMatchField", value)
			End Set
		End Property

		Public Overridable Property SalesforceMatchField() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.SalesforceMatchField
			Get
				Return CType(MyBase.Getter("SalesforceMatchField"), String)
			End Get
			Set(value As String)
				MyBase.Setter("SalesforceMatchField", value)
			End Set
		End Property

		Public Overridable Property MatchingActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.MatchingActiveFlag
			Get
				Return CType(MyBase.Getter("MatchingActiveFlag"), Boolean)
			End Get
			Set(value As Boolean)
				MyBase.Setter("MatchingActiveFlag", value)
			End Set
		End Property

		''' <summary>
		''' The three relationship strings are stored as plain text with no code-list lookup, unlike
		''' ObjectSyncTypeCode.
		''' </summary>
		Public Overridable Property ObjectRelationshipType() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ObjectRelationshipType
			Get
				Return CType(MyBase.Getter("ObjectRelationshipType"), String)
			End Get
			Set(value As String)
				MyBase.Setter("ObjectRelationshipType", value)
			End Set
		End Property

		Public Overridable Property ObjectRelationshipCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ObjectRelationshipCode
			Get
				Return CType(MyBase.Getter("ObjectRelationshipCode"), String)
			End Get
			Set(value As String)
				MyBase.Setter("ObjectRelationshipCode", value)
			End Set
		End Property

		Public Overridable Property ObjectReciprocalCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.ObjectReciprocalCode
			Get
				Return CType(MyBase.Getter("ObjectReciprocalCode"), String)
			End Get
			Set(value As String)
				MyBase.Setter("ObjectReciprocalCode", value)
			End Set
		End Property

#End Region


#Region "Methods"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Prevents the MoveSortOrderUp Method.  
		''' </summary>
		''' -----------------------------------------------------------------------------
		Overridable Sub MoveSortOrderUp() Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.MoveSortOrderUp
			' Always throws. Because the method is Overridable, a derived class can replace it,
			' and the message names that layer.
			Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Prevents the MoveSortOrderDown Method.  
		''' </summary>
		''' -----------------------------------------------------------------------------
		Overridable Sub MoveSortOrderDown() Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObject.MoveSortOrderDown
			' Throws the same way as MoveSortOrderUp, so calling either on this class fails until
			' a subclass overrides it.
			Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Shared, so binding code can get the property list without an instance. It returns the
		''' descriptors of the API type that implements IApplicationSfMapObject, limited by the
		''' attribute filter and put in a fixed order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim attributes As Attribute()
			Dim descriptors As PropertyDescriptorCollection
			' Declared with upper bound 21, so the array holds 22 names, one for each slot
			' assigned below.
			Dim sortOrder(21) As String
			ReDim attributes(0)
			sortOrder(0) = "ApplicationSfMapObjectId"
			sortOrder(1) = "ApplicationSfMapId"
			sortOrder(2) = "ObjectSyncTypeCode"
			sortOrder(3) = "PersonifyObjectName"
			sortOrder(4) = "SalesforceObjectName"
			sortOrder(5) = "PersonifyObjectFilter"
			sortOrder(6) = "SalesforceObjectFilter"
			sortOrder(7) = "ActiveFlag"
			sortOrder(8) = "DisplayOrder"
			sortOrder(9) = "Comment"
			sortOrder(10) = "AddedBy"
			sortOrder(11) = "AddedOn"
			sortOrder(12) = "ChangedBy"
			sortOrder(13) = "ChangedOn"
			sortOrder(14) = "ConcurrencyId"
			sortOrder(15) = "ObjectMapName"
			sortOrder(16) = "PersonifyMatchField"
			sortOrder(17) = "SalesforceMatchField"
			sortOrder(18) = "MatchingActiveFlag"
			sortOrder(19) = "ObjectRelationshipType"
			sortOrder(20) = "ObjectRelationshipCode"
			sortOrder(21) = "ObjectReciprocalCode"
			' The single filter attribute, BindableAttribute(True), is passed with the lookup
			' below so the returned descriptors are limited to bindable properties.
			attributes(0) = New BindableAttribute(True)
			' Resolves the API type from the interface first, so the descriptors come from
			' whatever concrete type is registered for IApplicationSfMapObject, not necessarily
			' this class.
			descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObject)), attributes)
			' PropertyDescriptorCollection.Sort puts the properties named in sortOrder first, in
			' that order. Any other returned property, such as ObjectSyncTypeCodeString if it is
			' included, follows in alphabetical order.
			Return descriptors.Sort(sortOrder)
		End Function


#End Region

#End Region


	End Class
End Namespace
