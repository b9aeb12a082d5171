' Holds the collection of household records stored in the CUS_Household table, built on
' BusinessObjectCollection and exposed through ICustomerHouseholds. InitializeClass gives the
' collection its default name and binds the list and item interfaces to concrete types through
' [Global].App.GetAPITypeForInterface. InitializeSchema then builds one Schema named after
' _ListInterface, so it needs that setup to have run first. The schema covers the table columns,
' two code lookups, links to related collections keyed mostly by CustomerHouseholdId, and a long
' tail of properties with no column. The typed members wrap the base collection's untyped
' operations and cast to ICustomerHousehold, and PropertyDescriptors hands the item type's
' descriptors to data binding.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
	''' <summary>
	''' ListBindable and Bindable offer the collection to System.ComponentModel data binding.
	''' Serializable, together with the SerializationInfo constructor below, lets instances go
	''' through .NET runtime serialization.
	''' </summary>
	<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Household objects")>
	Public Class CustomerHouseholds
		Inherits BusinessObjectCollection
		Implements ICustomerHouseholds
#Region " Constructors "
		''' <summary>
		''' Parameterless constructor; every step of setup is left to the base class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes OrgId and OrgUnitId to the base constructor unchanged; this class adds no checks
		''' on either value.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Passes Name and the owning ParentObject to the base. InitializeClass replaces Name only
		''' when its length is zero, so a non-empty name stored by the base survives that step.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor in the standard ISerializable shape; the SerializationInfo
		''' and StreamingContext go straight to the base without being read here.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		''' <summary>
		''' Fixes this collection's identity: a default name, the API namespace, and the
		''' interface/type pairs for the list and for its items. Each concrete type is resolved from
		''' its interface, so within each pair the interface must be assigned before the lookup that
		''' uses it.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Name.Length is read directly, so Name must not be Nothing here. An empty name gets
			' the default "CustomerHouseholds"; any name set earlier is kept as it is.
			If Me.Name.Length = 0 Then
				Me.Name = "CustomerHouseholds"
			End If
			' Tags the collection as belonging to the CustomerInfo namespace of the enumeration,
			' matching the namespace these types live in.
			MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
			MyBase._ListInterface = GetType(ICustomerHouseholds)
			' The lookup reads _ListInterface, assigned on the line above; if the two lines were
			' swapped, GetAPITypeForInterface would get whatever _ListInterface held before.
			MyBase._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			MyBase._ItemInterface = GetType(ICustomerHousehold)
			' Same order rule for the item pair: _ItemInterface must be assigned before its
			' concrete _ItemType is looked up from it.
			MyBase._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Typed read-only indexer that shadows the base Item. It returns Nothing rather than
		''' raising an error when nIndex is out of range. Example: with three households, indexes 0,
		''' 1 and 2 return items, while 3 or -1 return Nothing, so callers must test the result
		''' before using it.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerHousehold Implements API.CustomerInfo.ICustomerHouseholds.Item
			Get
				' And does not short-circuit, so both comparisons always run; neither has side
				' effects, so the outcome is the same as with AndAlso.
				If nIndex >= 0 And nIndex < MyBase.Items.Count Then
					' DirectCast succeeds only when the stored object really implements
					' ICustomerHousehold; any other object raises InvalidCastException instead of
					' yielding Nothing.
					Return DirectCast(MyBase.Item(nIndex), ICustomerHousehold)
				Else
					Return Nothing
				End If
			End Get
		End Property

''' <summary>
''' Loads households for one id. The current filter is cleared, a single CustomerHouseholdId
''' condition is added, and then the parameterless Fill overload runs. Conditions a caller set on
''' Filter before this call are discarded, and a Nothing or empty id is passed through without any
''' check.
''' </summary>
Public Overridable Overloads Sub Fill( CustomerHouseholdId As String ) Implements API.CustomerInfo.ICustomerHouseholds.Fill
    ' Reset must come before Add; otherwise the id condition would be added next to whatever
    ' conditions were already on Filter.
    Filter.Reset
    Filter.Add("CustomerHouseholdId", CustomerHouseholdId)
    ' Calls the parameterless Fill overload, so the filter just built is in place when that load
    ' runs.
    Fill()
End Sub
''' <summary>
''' Appends a household through the base Add and reports where it landed as Count - 1. Example: with
''' two items, Count is 3 after the add and the method returns 2. That number is the item's position
''' only when the base Add places the item last.
''' </summary>
Public Overloads Function Add(ByVal Item As ICustomerHousehold) As Integer
	MyBase.Add(Item)
	Return Count - 1
End Function

''' <summary>
''' Typed wrapper over the base AddNew. The result is converted to ICustomerHousehold on assignment,
''' so a base object that does not implement that interface raises InvalidCastException here.
''' </summary>
Public Overloads Function AddNew() As ICustomerHousehold
	Dim Item As ICustomerHousehold
	Item = MyBase.AddNew()
	Return Item
End Function
''' <summary>
''' Typed factory: builds an item through BaseCreateNew, sets its new-object flag, then casts it for
''' the caller. Unlike AddNew, this wrapper sets IsNewObjectFlag itself.
''' </summary>
Public Overloads Function CreateNew() As ICustomerHousehold
    Dim obj As IBusinessObject = MyBase.BaseCreateNew
    ' The flag is set through the IBusinessObject reference before the object leaves this method,
    ' so every caller gets an object already marked as new.
    obj.IsNewObjectFlag = True
    Return CType(obj, ICustomerHousehold)
End Function

''' <summary>
''' Typed overload that narrows the parameter to ICustomerHousehold and passes the item to the base
''' Remove unchanged.
''' </summary>
Public Overloads Sub Remove(ByVal Item As ICustomerHousehold)
	MyBase.Remove(Item)
End Sub

#Region " Schema "
		''' <summary>
		''' Builds the single Schema for this collection and registers it with Schemas once it is
		''' complete. Each property is configured in its own With block and then added with s.Add.
		''' The groups run in this order: columns of CUS_Household, code properties with lookup
		''' parameters, list properties that describe links to other collections, and properties
		''' with no ColumnName. The order of the s.Add calls is the order the properties enter the
		''' schema.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As ISchema
			Dim p101 As StringValuePropertyInfo
			Dim p102 As ListPropertyInfo
			Dim p103 As StringValuePropertyInfo
			Dim p104 As DateValuePropertyInfo
			Dim p105 As StringValuePropertyInfo
			Dim p106 As IntegerValuePropertyInfo
			Dim p107 As StringValuePropertyInfo
			Dim p108 As DateValuePropertyInfo
			Dim p109 As StringValuePropertyInfo
			Dim p110 As DateValuePropertyInfo
			Dim p111 As LongValuePropertyInfo
			Dim p112 As LongValuePropertyInfo
			Dim p113 As CodePropertyInfo
			Dim p114 As CodePropertyInfo
			Dim p115 As ListPropertyInfo
			Dim p116 As ListPropertyInfo
			Dim p120 As ListPropertyInfo
			Dim p121 As ListPropertyInfo
			Dim p122 As ListPropertyInfo
			Dim p123 As ListPropertyInfo
			Dim p125 As ListPropertyInfo
			Dim p126 As ListPropertyInfo
			Dim p128 As ListPropertyInfo
			Dim p129 As ListPropertyInfo
			Dim p131 As ListPropertyInfo
			Dim p132 As ListPropertyInfo
			Dim p133 As ListPropertyInfo
			Dim p134 As ListPropertyInfo
			Dim p135 As ListPropertyInfo
			Dim p136 As ListPropertyInfo
			Dim p137 As ListPropertyInfo
			Dim p138 As ListPropertyInfo
			Dim p139 As ListPropertyInfo
			Dim p142 As ListPropertyInfo
			Dim p143 As ListPropertyInfo
			Dim p144 As ListPropertyInfo
			Dim p144b As ListPropertyInfo
			Dim p145 As ListPropertyInfo
			Dim p146 As BooleanValuePropertyInfo
			Dim p147 As BooleanValuePropertyInfo
			Dim p148 As StringValuePropertyInfo
			Dim p149 As StringValuePropertyInfo
			Dim p150 As StringValuePropertyInfo
			Dim p151 As IntegerValuePropertyInfo
			Dim p152 As ObjectValuePropertyInfo
			Dim p153 As StringValuePropertyInfo
			Dim p154 As ObjectValuePropertyInfo
			Dim p155 As ObjectValuePropertyInfo
			Dim p156 As BooleanValuePropertyInfo
			Dim p157 As StringValuePropertyInfo
			Dim p158 As ObjectValuePropertyInfo
			Dim p159 As BooleanValuePropertyInfo
			Dim p160 As ObjectValuePropertyInfo
			Dim p161 As ObjectValuePropertyInfo
			Dim p162 As ObjectValuePropertyInfo
			Dim p163 As ObjectValuePropertyInfo
			Dim p164 As DecimalValuePropertyInfo
			Dim p165 As DecimalValuePropertyInfo
			Dim p166 As BooleanValuePropertyInfo
			Dim p167 As BooleanValuePropertyInfo
			Dim p168 As IntegerValuePropertyInfo
			Dim p169 As BooleanValuePropertyInfo
			Dim p170 As BooleanValuePropertyInfo
			Dim p171 As BooleanValuePropertyInfo
			Dim p176 As StringValuePropertyInfo
			Dim p177 As DecimalValuePropertyInfo
			Dim p178 As DecimalValuePropertyInfo
			Dim p179 As DecimalValuePropertyInfo
			Dim p180 As DecimalValuePropertyInfo
			Dim p181 As ObjectValuePropertyInfo
			Dim p182 As ObjectValuePropertyInfo
			Dim p183 As ObjectValuePropertyInfo
			Dim p184 As ObjectValuePropertyInfo
			Dim p185 As ObjectValuePropertyInfo
			Dim p186 As ObjectValuePropertyInfo
			' s.Name reads _ListInterface.FullName, so _ListInterface must already be set, as
			' InitializeClass does; if it is Nothing, this line raises NullReferenceException.
			s = New Schema
			s.Name = _ListInterface.FullName
			s.ItemCaption = "Household"
			' TableName together with DatabaseObjectType Table names the physical table, and each
			' ColumnName below names a column in it.
			s.TableName = "CUS_Household"
			' CType("False", Boolean) turns the string into the Boolean value False, so the
			' primary search group is switched off for this schema.
			s.UsePrimarySearchGroup = CType("False", Boolean)
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Primary key of the household. It is the only property here with a KeyPosition, so
			' the key has one column. It is required, auto-numbered with IsNumberGeneratedUpfront
			' set, and marked read-only for updates through IsReadOnly.OnUpdate.
			p101 = New StringValuePropertyInfo
			With p101
				.Name = "CustomerHouseholdId"
				.ColumnName = "CUS_Household_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Household Id"
				.Description = "Household Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				' MaxLength comes from the CustomerIDLength runtime parameter, converted with CInt
				' each time the schema is built, so it follows configuration rather than a fixed
				' number. MasterCustomerId uses the same source, so both CUSTOMER_ID values share
				' one length.
				.MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
				' Uppercase capitalization, left padding with the character '0' and an empty
				' PaddingPrefix. MasterCustomerId repeats these settings, so the two
				' CUSTOMER_ID-typed values are formatted the same way.
				.Capitalization = CapitalizationRuleEnum.UPPERCASE
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			s.Add(p101)

			' Required display name for the household, capped at 80 characters, with no
			' capitalization or padding rule.
			p103 = New StringValuePropertyInfo
			With p103
				.Name = "HouseholdName"
				.ColumnName = "Household_Name"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Household Name"
				.Description = "Household Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			s.Add(p103)

			' Required status date. Its value changes independently of HouseholdStatusCode, since
			' neither property refers to the other in this schema.
			p104 = New DateValuePropertyInfo
			With p104
				.Name = "HouseholdStatusDate"
				.ColumnName = "Household_Status_Date"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Status Date"
				.Description = "Household Status Date"
				.IsValueType = True
				.IsRequired = True
				' DefaultValue is the date part of [Global].App.ServerDateTime, taken once when
				' InitializeSchema runs. Unlike AddedOn, which uses the local DateTime.Today, this
				' default follows the server clock.
				.DefaultValue = [Global].App.ServerDateTime.Date
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(p104)

			' Optional. Together with SubCustomerId it forms the pair that the
			' HouseholdConstituent relationship matches against the customer record.
			p105 = New StringValuePropertyInfo
			With p105
				.Name = "MasterCustomerId"
				.ColumnName = "Master_Customer_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Household Constituent Master Customer Id"
				.Description = "Household Constituent Master Customer Id"
				.IsValueType = True
				.MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CapitalizationRuleEnum.UPPERCASE
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			s.Add(p105)

			' Int32 sequence paired with MasterCustomerId; the range 0 to 999 allows at most three
			' digits, and it is not required.
			p106 = New IntegerValuePropertyInfo
			With p106
				.Name = "SubCustomerId"
				.ColumnName = "Sub_Customer_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Household Constituent Sub Customer Id"
				.Description = "Household Constituent Sub Customer Id"
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			s.Add(p106)

			' Audit field for the creating user: required, at most 20 characters, stored in
			' uppercase, typed as USER_ID.
			p107 = New StringValuePropertyInfo
			With p107
				.Name = "AddedBy"
				.ColumnName = "AddOper"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UPPERCASE
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			s.Add(p107)

			' Required creation date with a default, so a new record has a value even if nothing
			' sets it.
			p108 = New DateValuePropertyInfo
			With p108
				.Name = "AddedOn"
				.ColumnName = "AddDate"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' DateTime.Today already has no time part, so .Date and the CType to DateTime
				' leave the value unchanged. The default is the local machine's date when
				' InitializeSchema runs.
				.DefaultValue = CType(DateTime.Today().Date, DateTime)
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(p108)

			' Audit field for the last changing user. It has the same length and capitalization
			' rules as AddedBy but is optional.
			p109 = New StringValuePropertyInfo
			With p109
				.Name = "ChangedBy"
				.ColumnName = "ModOper"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UPPERCASE
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			s.Add(p109)

			' Optional last-change date with no default, unlike AddedOn, so it stays empty until
			' something sets it.
			p110 = New DateValuePropertyInfo
			With p110
				.Name = "ChangedOn"
				.ColumnName = "ModDate"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(p110)

			' Required Int64 version counter with default 0. The upper bound 999999999999 has
			' twelve digits, well above Int32.MaxValue of 2147483647, which is why a
			' LongValuePropertyInfo and System.Int64 are used.
			p111 = New LongValuePropertyInfo
			With p111
				.Name = "ConcurrencyId"
				.ColumnName = "Concurrency_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(p111)

			' Optional Int64 with the same twelve-digit range as ConcurrencyId. The Address
			' relationship further down joins this value to CustomerAddressId.
			p112 = New LongValuePropertyInfo
			With p112
				.Name = "AddressId"
				.ColumnName = "Address_Id"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address Id"
				.Description = "Linked Customer Address Id"
				.IsValueType = True
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(p112)

			Dim p113CodeValueAssociation1 As ICodeParameter

			' Code property of type AppCode. Its lookup is given by two CodeParameters, Type
			' HOUSEHOLD_CLASS and Subsystem CUS, and it is not required.
			p113 = New CodePropertyInfo
			With p113
				.Name = "HouseholdClassCode"
				.ColumnName = "Household_Class_Code"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Household Class"
				.Description = "Household Class"
				.AccessModifier = AccessModifiers.ReadOnly
				' The one local holds each CodeParameter only until it is added. Reassigning it on
				' the next line points it at a new object and leaves the parameter already in
				' .Parameters as it was.
				p113CodeValueAssociation1 = New CodeParameter("Type", "HOUSEHOLD_CLASS", False)
				.Parameters.Add(p113CodeValueAssociation1)
				p113CodeValueAssociation1 = New CodeParameter("Subsystem", "CUS", False)
				.Parameters.Add(p113CodeValueAssociation1)
			End With
			s.Add(p113)

			Dim p114CodeValueAssociation1 As ICodeParameter

			' Built the same way as HouseholdClassCode, with Type HOUSEHOLD_STATUS; unlike the
			' class code it is required.
			p114 = New CodePropertyInfo
			With p114
				.Name = "HouseholdStatusCode"
				.ColumnName = "Household_Status_Code"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Household Status"
				.Description = "Household Status"
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				p114CodeValueAssociation1 = New CodeParameter("Type", "HOUSEHOLD_STATUS", False)
				.Parameters.Add(p114CodeValueAssociation1)
				p114CodeValueAssociation1 = New CodeParameter("Subsystem", "CUS", False)
				.Parameters.Add(p114CodeValueAssociation1)
			End With
			s.Add(p114)

			' Link to the household's members, joined CustomerHouseholdId to CustomerHouseholdId.
			' Type and TargetCollectionInterface are both ICustomerHouseholdMembers.
			p102 = New ListPropertyInfo
			With p102
				.Name = "Members"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Household Members"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers)
				.Relationship.MinOccurs = 0
				' MinOccurs 0 with MaxOccurs 0 is the setting every collection-valued link in this
				' schema uses. The two single-record links, HouseholdConstituent and Address, use
				' MaxOccurs 1 instead.
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				' Composition here, as for HouseholdConstituent and FundRaisingCreditsInfo; every
				' other list property in this schema is a Reference.
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p102)
			End With

			' Link to a single customer record. Type is the item interface ICustomer while the
			' target is the ICustomers collection, and MaxOccurs 1 allows at most one match.
			p115 = New ListPropertyInfo
			With p115
				.Name = "HouseholdConstituent"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Household Constituent"
				.Description = "This property returns the Household Constituent record of the household"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Two pairs make a composite join: a customer matches only when both
				' MasterCustomerId and SubCustomerId equal the household's values. Example: a
				' household with master "A" and sub 0 does not match the customer with master "A"
				' and sub 1.
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p115)
			End With

			' Single-record Reference to an address. Like HouseholdConstituent, its Type is the
			' item interface while the target is the ICustomerAddresses collection.
			p116 = New ListPropertyInfo
			With p116
				.Name = "Address"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddress)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Address"
				.Description = "This list property displays the customer address."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddresses)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The only pair in this schema whose two sides have different names: the
				' household's AddressId is matched to CustomerAddressId on the address side.
				.Relationship.Add(New RelationshipPair("AddressId", "CustomerAddressId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p116)
			End With

			' From here through FundRaisingHouseholdRecognitions the lists share one pattern: a
			' single CustomerHouseholdId pair, MaxOccurs 0, and Reference, except
			' FundRaisingCreditsInfo. Most also use the same view-list interface for Type and
			' TargetCollectionInterface. Adding another list means copying a block, declaring a
			' new local, and calling s.Add inside the With.
			p120 = New ListPropertyInfo
			With p120
				.Name = "SystemActivities"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "System Activities"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p120)
			End With

			' Role view list; its Caption repeats the property name without a space, unlike
			' Members or SystemActivities.
			p121 = New ListPropertyInfo
			With p121
				.Name = "ConstituentRoles"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "ConstituentRoles"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p121)
			End With

			' Document view list joined on the household id like the rest of this group.
			p122 = New ListPropertyInfo
			With p122
				.Name = "RelatedDocuments"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "RelatedDocuments"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p122)
			End With

			' Comment view list for household members, joined on the household id.
			p123 = New ListPropertyInfo
			With p123
				.Name = "Comments"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Comments"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p123)
			End With

			' Opt-in view list for household members; same join and Reference type as its
			' neighbours.
			p125 = New ListPropertyInfo
			With p125
				.Name = "CustomerOptIns"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "CustomerOptIns"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p125)
			End With

			' Demographic view list for household members; same join and Reference type.
			p126 = New ListPropertyInfo
			With p126
				.Name = "Demographics"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Demographics"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p126)
			End With

			' The only list here whose interface comes from the CommitteeInfo namespace; the join
			' is still CustomerHouseholdId.
			p128 = New ListPropertyInfo
			With p128
				.Name = "CommitteeParticipation"
				.Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Committee Participation"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p128)
			End With

			' Volunteer service history view list, joined on the household id.
			p129 = New ListPropertyInfo
			With p129
				.Name = "VolunteerServiceHistories"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "VolunteerServiceHistories"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p129)
			End With

			' First of the lists whose interfaces come from FundRaisingInfo; this run goes on
			' through CapabilityScores with the same join.
			p131 = New ListPropertyInfo
			With p131
				.Name = "FundRaisingProposals"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "FundRaisingProposals"
				.Description = "This list property displays the fundraising proposals for household"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p131)
			End With

			' Planned-giving view list, joined on the household id.
			p132 = New ListPropertyInfo
			With p132
				.Name = "FundRaisingPlannedGivings"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "FundRaisingPlannedGivings"
				.Description = "This list property displays the fundraising planned givings for household"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p132)
			End With

			' Moves-plan view list, joined on the household id.
			p133 = New ListPropertyInfo
			With p133
				.Name = "MovePlans"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "MovePlans"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p133)
			End With

			' Appeal activity view list, joined on the household id.
			p134 = New ListPropertyInfo
			With p134
				.Name = "AppealActivityDetailInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "AppealActivityDetailInfo"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p134)
			End With

			' FundingInterests and FundingDisinterests below use separate view-list interfaces but
			' the same join and Reference type.
			p135 = New ListPropertyInfo
			With p135
				.Name = "FundingInterests"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "FundingInterests"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p135)
			End With

			p136 = New ListPropertyInfo
			With p136
				.Name = "FundingDisinterests"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundingDisinterestHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "FundingDisinterests"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundingDisinterestHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p136)
			End With

			' Solicitor team view list, joined on the household id.
			p137 = New ListPropertyInfo
			With p137
				.Name = "Solicitors"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Solicitors"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p137)
			End With

			' Goal view list, joined on the household id.
			p138 = New ListPropertyInfo
			With p138
				.Name = "Goals"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Goals"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p138)
			End With

            ' Capability score view list; the last of the uniform FundRaisingInfo member view
            ' lists.
            p139 = New ListPropertyInfo
            With p139
                .Name = "CapabilityScores"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "CapabilityScores"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ReadOnly
                s.Add(p139)
            End With

            ' Credit view over household members; FundRaisingCreditsInfo further down targets the
            ' household-level credits collection instead.
            p142 = New ListPropertyInfo
			With p142
				.Name = "FundRaisingCreditsInfoForMembers"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "FundRaisingCreditsInfoForMembers"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
				.AccessModifier = AccessModifiers.ReadOnly
				s.Add(p142)
			End With

            ' Recognition view over household members; FundRaisingHouseholdRecognitions further
            ' down targets the household-level collection instead.
            p144 = New ListPropertyInfo
			With p144
				.Name = "FundRaisingCustomerRecognitionsForMembers"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberViewList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "FundRaisingCustomerRecognitionsForMembers"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ReadOnly
                s.Add(p144)
            End With

            ' Member relationship view list from CustomerInfo, joined on the household id like the
            ' others. It is added to the schema before FundRaisingCreditsInfo.
            p144b = New ListPropertyInfo
            With p144b
                .Name = "MemberRelationships"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption =  "Member Relationships" 
                .Description =  "Household Member Relationships" 
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ReadOnly
                s.Add(p144b)
            End With

			' Targets the household-level IFundRaisingHouseholdCredits collection rather than a
			' member view list, and, unlike the member view above, it is a Composition.
			p143 = New ListPropertyInfo
			With p143
				.Name = "FundRaisingCreditsInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "FundRaisingCreditsInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.ReadOnly
                s.Add(p143)
            End With

            ' Household-level recognitions collection; unlike FundRaisingCreditsInfo it is a
            ' Reference.
            p145 = New ListPropertyInfo
			With p145
				.Name = "FundRaisingHouseholdRecognitions"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "FundRaisingHouseholdRecognitions"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CustomerHouseholdId", "CustomerHouseholdId", True, ValuePropogationFlags.AddNewOnly))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ReadOnly
                s.Add(p145)
            End With

            ' From here to the end, no property sets a ColumnName, unlike the CUS_Household
            ' properties at the top, and several Descriptions call them transient. This flag
            ' defaults to False.
            p146 = New BooleanValuePropertyInfo
			With p146
				.Name = "AddressLinkingRequired"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address Linking Required"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = False
			End With
			s.Add(p146)

			' Boolean constant that defaults to True and has an empty caption and description.
			p147 = New BooleanValuePropertyInfo
			With p147
				.Name = "ConstantPrimaryFlag"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = True
			End With
			s.Add(p147)

			' String constant defaulting to "PHONE"; ConstantCommTypeEmail and ConstantCommTypeFax
			' follow with "EMAIL" and "FAX".
			p148 = New StringValuePropertyInfo
			With p148
				.Name = "ConstantCommTypePhone"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
				.Description = "This transient property displays the primary phone record."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = "PHONE"
			End With
			s.Add(p148)

			' Added between the phone and fax constants; unlike them it has a caption.
			p176 = New StringValuePropertyInfo
			With p176
				.Name = "ConstantCommTypeEmail"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Primary Email Record"
                .Description = "This transient property displays the primary email record."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = "EMAIL"
			End With
			s.Add(p176)

			p149 = New StringValuePropertyInfo
			With p149
				.Name = "ConstantCommTypeFax"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property displays the primary fax record."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = "FAX"
			End With
			s.Add(p149)

			' String with no default value, so it starts empty until something sets it.
			p150 = New StringValuePropertyInfo
			With p150
				.Name = "HeaderResourcesPath"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Header Resources Path"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p150)

			' Integer count that starts at 0 through its default.
			p151 = New IntegerValuePropertyInfo
			With p151
				.Name = "RelationshipCount"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Relationship Count"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = 0
			End With
			s.Add(p151)

			' Object-valued property typed as a single household member. HeadOfHouseholdCustomer
			' further down carries the matching ICustomer.
			p152 = New ObjectValuePropertyInfo
			With p152
				.Name = "HeadOfHousehold"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Head of Household"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p152)

			' String-valued label property with no default; the name is used as it stands.
			p153 = New StringValuePropertyInfo
			With p153
				.Name = "AddressLabelWithHTMLLineBrakes"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address Label with HTML Line Brakes"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p153)

			' HomePhoneRecord and EmailAddressRecord are both typed as ICustomerCommunication and
			' set no default.
			p154 = New ObjectValuePropertyInfo
			With p154
				.Name = "HomePhoneRecord"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunication)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Home Phone"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p154)

			p155 = New ObjectValuePropertyInfo
			With p155
				.Name = "EmailAddressRecord"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunication)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Email Address"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p155)

			' Boolean with no default value, unlike AddressLinkingRequired and TransferringMember.
			p156 = New BooleanValuePropertyInfo
			With p156
				.Name = "QualifiesForMemberBenefit"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Qualifies For Member Benefit"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p156)

			' Plain string with no length limit or formatting rules, unlike the table-backed
			' strings above.
			p157 = New StringValuePropertyInfo
			With p157
				.Name = "DonorGivingClass"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Donor Giving Class"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p157)

			' Uses the same ICustomerHouseholdMembers type as the Members list, but as an object
			' value with no Relationship, so the schema does not join it on CustomerHouseholdId as
			' it does Members.
			p158 = New ObjectValuePropertyInfo
			With p158
				.Name = "ActiveMembers"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "ActiveMembers"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p158)

			' Defaults to False; the Description ties it to skipping the address check while a
			' member is transferred.
			p159 = New BooleanValuePropertyInfo
			With p159
				.Name = "TransferringMember"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property indicates whether household member is being transferred to avoid address validation check on transfer."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = False
			End With
			s.Add(p159)

			' Integer count with no default, unlike RelationshipCount, which defaults to 0.
			p168 = New IntegerValuePropertyInfo
			With p168
				.Name = "ActiveMembersCount"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Active Member Count"
				.Description = "This transient property returns count on active members"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p168)

			' Boolean with no default; HasAnActiveCommitteeMember and HasAnActiveMember follow the
			' same shape.
			p171 = New BooleanValuePropertyInfo
			With p171
				.Name = "HasAnActiveVolunteer"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Has an Active Volunteer"
                .Description = "This transient property indicates that the household has an active volunteer"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p171)

			p167 = New BooleanValuePropertyInfo
			With p167
				.Name = "HasAnActiveCommitteeMember"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property indicates that the household has an committee member"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p167)

			' IsAddressValid and IsValidHomeAddress are separate flags with no defaults; their
			' Descriptions distinguish home-or-blank from home only.
			p169 = New BooleanValuePropertyInfo
			With p169
				.Name = "IsAddressValid"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Is Address Valid?"
                .Description = "This transient property returns true if current address of household is a valid address (home/blank) i.e. a good home address owned by one of its members."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p169)

			p170 = New BooleanValuePropertyInfo
			With p170
				.Name = "IsValidHomeAddress"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Valid Home Address"
                .Description = "This transient property returns true if current address of household is a valid home address."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p170)

			' AddressDetail, AddressOwnerCustomer and AddressOwnerMember are object values with no
			' Relationship, typed as detail, customer and household member.
			p160 = New ObjectValuePropertyInfo
			With p160
				.Name = "AddressDetail"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property returns address detail of household address form household owner"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p160)

			p161 = New ObjectValuePropertyInfo
			With p161
				.Name = "AddressOwnerCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property returns customer who owns household address"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p161)

			p162 = New ObjectValuePropertyInfo
			With p162
				.Name = "AddressOwnerMember"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
                .Description = "This transient property returns household member who owns household address"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p162)

			' Customer-typed counterpart of HeadOfHousehold; both share the caption "Head of
			' Household".
			p163 = New ObjectValuePropertyInfo
			With p163
				.Name = "HeadOfHouseholdCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Head of Household"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p163)

			p166 = New BooleanValuePropertyInfo
			With p166
				.Name = "HasAnActiveMember"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = ""
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p166)

			' Order totals are decimals defaulting to 0; the integer literal is assigned as the
			' DefaultValue.
			p164 = New DecimalValuePropertyInfo
			With p164
				.Name = "TotalAmountForOrderHistoryRecords"
				.Type = GetType(System.Decimal)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Amount Total for Listed Orders"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = 0
			End With
			s.Add(p164)

			p165 = New DecimalValuePropertyInfo
			With p165
				.Name = "TotalBalanceForOrderHistoryRecords"
				.Type = GetType(System.Decimal)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Balance Total for Listed Orders"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.DefaultValue = 0
			End With
			s.Add(p165)

			' The four further totals below also default to 0; this one's Caption speaks of gifts,
			' not orders.
			p177 = New DecimalValuePropertyInfo
			With p177
				.Name = "TotalBalancePlusTotalDeferredForOrderHistoryRecords"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Total Balance For Listed Gifts"
                .Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
                .DefaultValue = 0
            End With
            s.Add(p177)

			p178 = New DecimalValuePropertyInfo
			With p178
				.Name = "TotalDeferredPledgeAmountForOrderHistoryRecords"
				.Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "TotalDeferredPledgeAmountForOrderHistoryRecords"
                .Description = ""
                .IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
                .DefaultValue = 0
            End With
            s.Add(p178)

            p179 = New DecimalValuePropertyInfo
			With p179
				.Name = "TotalNonPledgeAmountForOrderHistoryRecords"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Total Non Pledge Amount For OrderHistoryRecords"
                .Description = ""
                .IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
                .DefaultValue = 0
            End With
            s.Add(p179)

            p180 = New DecimalValuePropertyInfo
			With p180
				.Name = "TotalPledgeAmountForOrderHistoryRecords"
				.Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "TotalPledgeAmountForOrderHistoryRecords"
                .Description = ""
                .IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
                .DefaultValue = 0
            End With
            s.Add(p180)

            ' The six membership properties share the OrderInfo type
            ' IOrderMembershipInfoHouseholdMemberViewList and have no Relationship, so none of
            ' them is joined through the schema.
            p181 = New ObjectValuePropertyInfo
			With p181
				.Name = "MembershipsCurrent"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Memberships Current"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p181)

			p182 = New ObjectValuePropertyInfo
			With p182
				.Name = "MembershipsWithRenewalRequests"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Membership Renewal Requests"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p182)

			p183 = New ObjectValuePropertyInfo
			With p183
				.Name = "MembershipsRecentlyExpired"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Memberships Recently Expired"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p183)

			' The All... variants repeat the three properties above with the same type and no
			' default.
			p184 = New ObjectValuePropertyInfo
			With p184
				.Name = "AllMembershipsCurrent"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "All Memberships Current"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p184)

			p185 = New ObjectValuePropertyInfo
			With p185
				.Name = "AllMembershipsWithRenewalRequests"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "All Membership Renewal Requests"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p185)

			p186 = New ObjectValuePropertyInfo
			With p186
				.Name = "AllMembershipsRecentlyExpired"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "AllMemberships Recently Expired"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			s.Add(p186)

			' The schema is registered only after every property has been added, and this method
			' adds exactly one Schema to Schemas.
			Schemas.Add(s)
		End Sub

		''' <summary>
		''' Shared descriptor source for binding that shadows any base member of the same name. It
		''' resolves the concrete item type for ICustomerHousehold and, if that type has its own
		''' public static PropertyDescriptors method, returns that method's result. Otherwise it
		''' falls back to the descriptors TypeDescriptor reports for the type.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The item type is resolved again here rather than read from _ItemType, because a
			' Shared function has no instance fields.
			Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(ICustomerHousehold))
			Dim mi As MethodInfo
			' FlattenHierarchy makes public static methods declared on base classes visible too.
			' If more than one overload named PropertyDescriptors exists, GetMethod raises
			' AmbiguousMatchException.
			mi = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				' Fallback when no such method exists: standard reflection-based descriptors for
				' the item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				' Invoke with Nothing as target and Nothing as arguments fits a static method with
				' no parameters. CType then requires the result to be a
				' PropertyDescriptorCollection, or Nothing.
				Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function
#End Region
	End Class
End Namespace
