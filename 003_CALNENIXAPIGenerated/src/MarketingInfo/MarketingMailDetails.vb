' Holds a data-bindable, serializable list of marketing mail detail business objects and describes
' how they map onto the MKT_MAIL_DETAIL table. InitializeClass records the list and item
' interfaces and resolves their concrete types through App. InitializeSchema then builds a Schema
' of column, code and child-list properties that the base collection uses for its housekeeping.
' Fill(Id) narrows the shared Filter to one key before running the base fill. The add, create and
' remove members wrap base calls with casts to the item interface. The shared PropertyDescriptors
' hands off to the resolved item type.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo

''' <summary>
''' Serializable pairs with the deserialization constructor below, and ListBindable and Bindable let
''' binding-aware components treat the collection as a bindable list.
''' </summary>
<Serializable(), _
Description("A collection of MarketingMailDetail objects."), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True)> _
Public Class MarketingMailDetails
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.MarketingInfo.IMarketingMailDetails

#Region "Constructor and Initializer Methods"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' A name given here survives InitializeClass, because the default name is only applied while
	''' Name is still empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Formatters look for this (SerializationInfo, StreamingContext) signature when rebuilding a
	''' custom-serialized object, so it must stay even though it only forwards to the base.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then
			Me.Name = "MarketingMailDetails"
		End If
		' Tags the collection with the MarketingInfo namespace enum value that the base classes
		' can read.
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo

		' Concrete list and item types are looked up from the interfaces at runtime, so the
		' classes actually used come from App's mapping rather than being fixed in this file.
		Me._ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetails)
		Me._ListType = App.GetAPITypeForInterface(_ListInterface)

		Me._ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetail)
		Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#End Region

#Region "Collection Properties"

	''' <summary>
	''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes -1 and 3
	''' both give Nothing and 0 through 2 give items. The result is the base item cast to the typed
	''' interface.
	''' </summary>
	Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailDetail
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMailDetail)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region "Public Methods"

	''' <summary>
	''' Populate a MarketingMailDetails collection according to its search parameters.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal MarketingMailDetailId As Long)
		' Reset clears any earlier criteria so the key is the only condition. The Long goes in as
		' text, so 42 is added as "42", and the parameterless Fill then loads using that filter.
		Filter.Reset()
		Filter.Add("MarketingMailDetailId", CStr(MarketingMailDetailId))
		Fill()
	End Sub

	Public Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailDetail) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailDetails.Add
		MyBase.Add(Item)

		' The returned index assumes the base Add appends at the end. Adding to a two-item list
		' returns 2.
		Return Me.Count - 1
	End Function

	Public Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMailDetail
		' The cast throws InvalidCastException if the base creates an object that does not
		' implement IMarketingMailDetail.
		Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingMailDetail)
	End Function

    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailDetail Implements CALNENIX.API.MarketingInfo.IMarketingMailDetails.CreateNew
        Dim oMarketingMailDetail As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
        ' CreateNew marks the object as new through IsNewObjectFlag, which AddNew does not set
        ' itself in this class.
        oMarketingMailDetail.IsNewObjectFlag = True
        Return CType(oMarketingMailDetail, CALNENIX.API.MarketingInfo.IMarketingMailDetail)
    End Function

	Public Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailDetail) Implements CALNENIX.API.MarketingInfo.IMarketingMailDetails.Remove
		MyBase.Remove(Item)
	End Sub

#End Region

#Region "Private Methods"

	''' <summary>
	''' Method InitializeSchema() is used to initialize runtime schema information. 
	''' InitializeSchema() sets information about class properties allowing the base class
	''' to manage some of the housekeeping chores for this class.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim s As CALNENIX.API.Core.ISchema
		Dim strPi As CALNENIX.API.Core.StringValuePropertyInfo
		Dim dtPi As CALNENIX.API.Core.DateValuePropertyInfo
		Dim lpi As CALNENIX.API.Core.LongValuePropertyInfo
		Dim bpi As CALNENIX.API.Core.BooleanValuePropertyInfo
		Dim cpi As CALNENIX.API.Core.CodePropertyInfo
        Dim ipi As CALNENIX.API.Core.IntegerValuePropertyInfo

		Dim CodePropertyInfo As CALNENIX.API.Core.CodePropertyInfo
		Dim ApplicationBroadcastCommunicationDetailsPropertyInfo As CALNENIX.API.Core.ListPropertyInfo

		'    ' We need a Schema object to hold the Property Information
		s = New CALNENIX.API.Core.Schema

		' The schema name comes from _ListInterface, which InitializeClass sets, so
		' InitializeClass must have run before this method.
		s.Name = _ListInterface.FullName
		s.ItemCaption = "Marketing Mail Detail"
		s.TableName = "MKT_MAIL_DETAIL"

		s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		'' Get key property first.
		lpi = New CALNENIX.API.Core.LongValuePropertyInfo
		' The key is read-only and required, sits at KeyPosition 1 and allows 0 to 999999999999.
		With lpi
			.Name = "MarketingMailDetailId"
			.ColumnName = "MKT_MAIL_DETAIL_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Marketing Mail Detail ID"
			.Description = "This value property displays the marketing mail detail ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "NUMERIC_ID"
		End With
		s.Add(lpi)

		' Organization and org unit share the same shape: required, at most 8 characters, forced
		' to upper case, and typed as ORG.
		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "ORG"
		End With
		s.Add(strPi)

		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "ORG"
		End With
		s.Add(strPi)

		' KeyCode is one of the two properties opened to advanced search, the other being
		' MarketCode.
		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "KeyCode"
			.ColumnName = "KEY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Key Code"
			.Description = "This value property displays the key code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		s.Add(strPi)

        strPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With strPi
            .Name = "ProspectId"
            .ColumnName = "PROSPECT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Prospect ID"
            .Description = "This value property displays the Prospect ID."
            .IsValueType = True
            ' The length limit is read from runtime parameters when the schema is built, not
            ' fixed. With a length of 8, left padding with "0" and no prefix describes "123" as
            ' "00000123". MasterCustomerId below uses the same rules.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
		s.Add(strPi)

		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
            .Caption = "Customer ID"
			.Description = "This value property displays the customer ID."
			.IsValueType = True
			.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "CUSTOMER_ID"
		End With
		s.Add(strPi)

        ' The sub-customer number is an Integer limited to 0 through 999, unlike the Long range
        ' used for the key and concurrency values.
        ipi = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With ipi
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        s.Add(ipi)

        ' The flag is described as a Boolean with the YES_NO type reference.
        bpi = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With bpi
			.Name = "ContactedFlag"
			.ColumnName = "CONTACTED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Contacted"
			.Description = "This value property allows for the setting of the Contacted flag."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "YES_NO"
		End With
		s.Add(bpi)

		' The audit pair AddedBy/AddedOn is required on the user side, while ChangedBy/ChangedOn
		' are not, since a record may never have been modified.
		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "USER_ID"
		End With
		s.Add(strPi)

		dtPi = New CALNENIX.API.Core.DateValuePropertyInfo
		With dtPi
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		s.Add(dtPi)

		strPi = New CALNENIX.API.Core.StringValuePropertyInfo
		With strPi
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "USER_ID"
		End With
		s.Add(strPi)

		dtPi = New CALNENIX.API.Core.DateValuePropertyInfo
		With dtPi
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displasy the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		s.Add(dtPi)

		' Uses the same range as the key, 0 to 999999999999, but with no key position and not
		' required.
		lpi = New CALNENIX.API.Core.LongValuePropertyInfo
		With lpi
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Read
			.TypeRef = "CONCURRENCY_ID"
		End With
		s.Add(lpi)

		'MarketCode
		cpi = New CALNENIX.API.Core.CodePropertyInfo
		With cpi
			.Name = "MarketCode"
			.ColumnName = "MARKET_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Market Code"
			.Description = "Market Code"
			.IsAvailableforAdvancedSearch = True

			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "MARKET", False))
		End With
		s.Add(cpi)
		''ListCode
		CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
		With CodePropertyInfo
			.Name = "ListCode"
			.ColumnName = "LIST_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "List Code"
			.Description = "List Code"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "LIST", False))
		End With
		s.Add(CodePropertyInfo)
		'' Code property
		cpi = New CALNENIX.API.Core.CodePropertyInfo
		With cpi
			.Name = "ContactMethodCode"
			.ColumnName = "CONTACT_METHOD_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Contact Method"
			.Description = "Contact Method Code"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CONTACT_METHOD", False))
		End With
		s.Add(cpi)

		'Collections
		ApplicationBroadcastCommunicationDetailsPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
		' Declares a one-to-many child list. MarketingMailDetailId on this item is paired with the
		' same name on each child and flagged FromParentGetOnly. MinOccurs and MaxOccurs are both
		' 0, and the caption is left empty.
		With ApplicationBroadcastCommunicationDetailsPropertyInfo
			.Name = "ApplicationBroadcastCommunicationDetails"
			.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails)
			.PropertyType = PropertyTypeEnum.List
			.Caption = ""
			.Description = "This list property displays the details about the application broadcast communication."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' The fourth argument, ValuePropogationFlags.FromParentGetOnly, describes how the key
			' value passes from parent to children.
			.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MarketingMailDetailId", "MarketingMailDetailId", True, Enumerations.ValuePropogationFlags.FromParentGetOnly))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.Read
		End With
		s.Add(ApplicationBroadcastCommunicationDetailsPropertyInfo)

		' Nothing is registered until this point, so every property must be added to s before this
		' call.
		Schemas.Add(s)
	End Sub

	''' <summary>
	''' Returns the item's property descriptors, not the collection's, so binding can show item
	''' columns even for an empty list.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim type As Type
		Dim method As MethodInfo

		type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetail))

		' FlattenHierarchy lets a public static PropertyDescriptors declared on a base of the item
		' type be found as well.
		method = type.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)
		If method Is Nothing Then
			' Without a static provider, plain TypeDescriptor reflection over the item type is
			' used instead.
			Return TypeDescriptor.GetProperties(type)
		Else
			' Nothing is passed as the target because the method is static, and Nothing is passed
			' for the arguments because it takes none.
			Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

#End Region

End Class
End Namespace
