' Holds a bindable, serializable list of customer constituent role objects and describes how each
' item maps to a database table. InitializeClass records the list and item interfaces and resolves
' the concrete classes behind them through App.GetAPITypeForInterface. InitializeSchema builds a
' Schema of column, key, range, code-lookup and parent-customer relationship descriptions and
' registers it in Schemas. The typed members cast between the role interface and IBusinessObject
' and hand the work to BusinessObjectCollection. Fill(id) resets the shared Filter before adding
' its single criterion, so any earlier criteria are dropped.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace CustomerInfo

	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and ListBindable/Bindable
	''' let data-binding UI treat the collection as a bindable list.
	''' </summary>
	<Serializable(), Description("A collection of Customer Constituent Role objects"), ListBindable(True), Bindable(True)> _
	Public Class CustomerConstituentRoles
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' The organization and organization unit are handed straight to the base collection; this
		''' class keeps no copy of them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' A Name passed here is not overwritten by InitializeClass, which only fills in a default
		''' name when Name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Used by the runtime when deserializing; all restoring of state is left to the base
		''' class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " InitializeClass "

		''' <summary>
		''' Sets the identity and type mapping that the rest of the class reads, and
		''' InitializeSchema uses _ListInterface.FullName, so _ListInterface must already hold a
		''' type when the schema is built.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "CustomerConstituentRoles"
			Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
			Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerConstituentRoles)
			' The concrete list and item classes are looked up from their interfaces at run time
			' rather than named here, so whichever class the application registers for each
			' interface is the one used.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerConstituentRole)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#End Region

#Region " Properties  "

		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerConstituentRole Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles.Item
			Get
				' Both bounds are checked, so an out-of-range index returns Nothing instead of
				' raising an error; with 3 items, indexes 0 to 2 return items and -1 or 3 return
				' Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerConstituentRole)
				End If
				Return Nothing
			End Get
		End Property

#End Region

#Region " Methods "

		' Fills the collection.  Fills collection of CustomerConstituentRoles that meets the criteria in the Filter object (one 
		'  criteria can be passed as an argument)

		Overridable Overloads Sub Fill(ByVal CustomerConstituentRoleId As Long)
			' Reset clears whatever criteria were already on the Filter, so the fill that follows
			' is limited to this one role id.
			Filter.Reset()
			Filter.Add("CustomerConstituentRoleId", CustomerConstituentRoleId)
			Fill()
		End Sub

		' Adds an instance of a CustomerConstituentRole object to the collection.  Returns the index

		Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerConstituentRole) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles.Add
			MyBase.Add(DirectCast(Item, IBusinessObject))
			' The index is taken as the last position after the add; if the list held 2 items
			' before, Count becomes 3 and 2 is returned.
			Return (Count - 1)
		End Function

		' Add a new instance of a CustomerConstituentRole object to the collection 

		Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerConstituentRole Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles.AddNew
			' The cast to BindingList(Of IBusinessObject) reaches that list's AddNew, which both
			' creates the item and inserts it, and the result is then cast back to the role
			' interface.
			Return DirectCast(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.CustomerInfo.ICustomerConstituentRole)
		End Function

		' Create a new instance of a Customer Constituent Role object, but don’t add it to the collection yet

		Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerConstituentRole Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles.CreateNew
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			' Unlike AddNew, the created item is only flagged as new and returned; it joins the
			' collection only if it is later passed to Add.
			Item.IsNewObjectFlag = True
			Return DirectCast(Item, CALNENIX.API.CustomerInfo.ICustomerConstituentRole)
		End Function

		' Removes the specified CustomerConstituentRole object from the collection

		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerConstituentRole) Implements CALNENIX.API.CustomerInfo.ICustomerConstituentRoles.Remove
			' Shadows hides the base Remove for callers holding this type, and the item is cast to
			' IBusinessObject so the base list can find it.
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub

#End Region

#Region " Object Schema "

		Protected Overrides Sub InitializeSchema()

			' Create a Schema object for the CustomerConstituentRole list
			' containing all the property info objects that describe the 
			' properties of a CustomerConstituentRole object
			Dim Schema As ISchema = New Schema
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Customer Constituent Role"
			Schema.TableName = "CUS_CONSTITUENT_ROLE"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Describe each property in the list
			Dim oPropertyInfo As LongValuePropertyInfo		' BigInt
			' The primary key column: auto-numbered with the number generated up front, read-only
			' on update, first key position, and limited to 1 through 999999999999.
			oPropertyInfo = New LongValuePropertyInfo
			With oPropertyInfo
				.Name = "CustomerConstituentRoleId"
				.ColumnName = "CUS_CONSTITUENT_ROLE_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Customer Constituent Role Id"
				.Description = "Customer Constituent Role Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = CType(1, System.Int64)
				.MaxValue = CType(999999999999, System.Int64)
				.AccessModifier = AccessModifiers.System
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(oPropertyInfo)

			Dim oPrivilegePropertyInfo As StringValuePropertyInfo		' VarChar
			oPrivilegePropertyInfo = New StringValuePropertyInfo
			' This descriptor is for OrganizationId: required, at most 8 characters and forced to
			' upper case; the unit id below follows the same rules.
			With oPrivilegePropertyInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.System
				.TypeRef = "ORG"
			End With
			Schema.Add(oPrivilegePropertyInfo)

			Dim oOrgUnitIdPropertyInfo As StringValuePropertyInfo		' VarChar
			oOrgUnitIdPropertyInfo = New StringValuePropertyInfo
			With oOrgUnitIdPropertyInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.System
				.TypeRef = "ORG"
			End With
			Schema.Add(oOrgUnitIdPropertyInfo)

			Dim oMasterCustomerIdPropertyInfo As StringValuePropertyInfo		' VarChar
			oMasterCustomerIdPropertyInfo = New StringValuePropertyInfo
			With oMasterCustomerIdPropertyInfo
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The maximum length comes from the application runtime parameters each time the
				' schema is built, not from a fixed number; values are upper-cased and padded on
				' the left with '0' characters and no prefix.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.System
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(oMasterCustomerIdPropertyInfo)

			Dim oSubCustomerIdPropertyInfo As IntegerValuePropertyInfo	' Int
			oSubCustomerIdPropertyInfo = New IntegerValuePropertyInfo
			With oSubCustomerIdPropertyInfo
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The sub customer id is required and must lie from 0 through 999, so 0 is a valid
				' value.
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.System
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(oSubCustomerIdPropertyInfo)

			Dim oPrimaryFlagPropertyInfo As BooleanValuePropertyInfo	' BIT
			oPrimaryFlagPropertyInfo = New BooleanValuePropertyInfo
			With oPrimaryFlagPropertyInfo
				.Name = "PrimaryFlag"
				.ColumnName = "PRIMARY_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Primary"
				.Description = "Primary"
				.IsValueType = True
				' PrimaryFlag is optional with a default of False, while ActiveFlag below has no
				' default set.
				.DefaultValue = False
				.AccessModifier = AccessModifiers.System
				.TypeRef = "YES_NO"
			End With
			Schema.Add(oPrimaryFlagPropertyInfo)

			Dim oBeginDatePropertyInfo As DateValuePropertyInfo	' DateTime
			oBeginDatePropertyInfo = New DateValuePropertyInfo
			With oBeginDatePropertyInfo
				.Name = "BeginDate"
				.ColumnName = "BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Begin Date"
				.Description = "Begin Date"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.System
				' BeginDate is required and EndDate is not, so a role can be stored with no end
				' date; both use TypeRef "date", while the audit dates use "datetime".
				.TypeRef = "date"
			End With
			Schema.Add(oBeginDatePropertyInfo)

			Dim oEndDatePropertyInfo As DateValuePropertyInfo	' DateTime
			oEndDatePropertyInfo = New DateValuePropertyInfo
			With oEndDatePropertyInfo
				.Name = "EndDate"
				.ColumnName = "END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.System
				.TypeRef = "date"
			End With
			Schema.Add(oEndDatePropertyInfo)

			Dim oActiveFlagPropertyInfo As BooleanValuePropertyInfo	' BIT
			oActiveFlagPropertyInfo = New BooleanValuePropertyInfo
			With oActiveFlagPropertyInfo
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Active"
				.Description = "Active"
				.IsValueType = True
				.AccessModifier = AccessModifiers.System
				.TypeRef = "YES_NO"
			End With
			Schema.Add(oActiveFlagPropertyInfo)

			Dim oCommentsPropertyInfo As StringValuePropertyInfo	' VarChar
			oCommentsPropertyInfo = New StringValuePropertyInfo
			With oCommentsPropertyInfo
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.System
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			Schema.Add(oCommentsPropertyInfo)

			Dim oAddedByPropertyInfo As StringValuePropertyInfo		' VarChar
			oAddedByPropertyInfo = New StringValuePropertyInfo
			With oAddedByPropertyInfo
				.Name = "AddedBy"
				' The audit columns ADDOPER/ADDDATE/MODOPER/MODDATE back AddedBy, AddedOn,
				' ChangedBy and ChangedOn; only the Added pair is required.
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.System
				.TypeRef = "USER_ID"
			End With
			Schema.Add(oAddedByPropertyInfo)

			Dim oAddedOnPropertyInfo As DateValuePropertyInfo		' DateTime
			oAddedOnPropertyInfo = New DateValuePropertyInfo
			With oAddedOnPropertyInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' The default is evaluated once, when this schema is built, not when each item is
				' created, and Today already has a zero time part.
				.DefaultValue = System.DateTime.Today.Date
				.AccessModifier = AccessModifiers.System
				.TypeRef = "datetime"
			End With
			Schema.Add(oAddedOnPropertyInfo)

			Dim oChangedByPropertyInfo As StringValuePropertyInfo		' VarChar
			oChangedByPropertyInfo = New StringValuePropertyInfo
			With oChangedByPropertyInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.System
				.TypeRef = "USER_ID"
			End With
			Schema.Add(oChangedByPropertyInfo)

			Dim oChangedOnPropertyInfo As DateValuePropertyInfo		' DateTime
			oChangedOnPropertyInfo = New DateValuePropertyInfo
			With oChangedOnPropertyInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.System
				.TypeRef = "datetime"
			End With
			Schema.Add(oChangedOnPropertyInfo)

			Dim oConcurrencyIdPropertyInfo As LongValuePropertyInfo		' BigInt
			oConcurrencyIdPropertyInfo = New LongValuePropertyInfo
			With oConcurrencyIdPropertyInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' ConcurrencyId is required but defaults to 0, which is also the lowest allowed
				' value; the highest is 999999999999.
				.DefaultValue = 0
				.MinValue = CType(0, System.Int64)
				.MaxValue = CType(999999999999, System.Int64)
				.AccessModifier = AccessModifiers.System
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(oConcurrencyIdPropertyInfo)

			Dim oDisplayOrderPropertyInfo As IntegerValuePropertyInfo	' Int
			oDisplayOrderPropertyInfo = New IntegerValuePropertyInfo
			With oDisplayOrderPropertyInfo
				.Name = "DisplayOrder"
				.ColumnName = "DISPLAY_ORDER"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Display Order"
				.Description = ""
				.IsValueType = True
				' DisplayOrder is required but has no default value and an empty description, so a
				' value must be supplied for each item.
				.IsRequired = True
				.AccessModifier = AccessModifiers.System
				.TypeRef = "SORT_ORDER"
			End With
			Schema.Add(oDisplayOrderPropertyInfo)

			' BMO Properties
			Dim oConstituentRoleListItemPropertyInfo As CodePropertyInfo
			oConstituentRoleListItemPropertyInfo = New CodePropertyInfo
			With oConstituentRoleListItemPropertyInfo
				' Stored in CONSTITUENT_ROLE_CODE and typed as ConstituentRoleCode; the parameters
				' below choose which code list the value is drawn from.
				.Name = "ConstituentRoleCode"
				.ColumnName = "CONSTITUENT_ROLE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.ConstituentRoleCode)
				.Caption = "Constituent Role"
				.Description = "Constituent Role"
				.IsRequired = True
				.AccessModifier = AccessModifiers.System
				' The code list is selected by subsystem "CUS" and type "CONSTITUENT_ROLE", with
				' Option_1 also passed as a parameter.
				.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
				.Parameters.Add(New CodeParameter("Type", "CONSTITUENT_ROLE", False))
				.Parameters.Add(New CodeParameter("Option_1", "Option_1", False))
			End With
			Schema.Add(oConstituentRoleListItemPropertyInfo)

			Dim oListPropertyInfo As ListPropertyInfo		' ListPropertyInfo
			oListPropertyInfo = New ListPropertyInfo
			With oListPropertyInfo
				' Describes the containing customer rather than a table column, so it carries no
				' ColumnName and is not a value type.
				.Name = "CustomerInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.ContainingListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False

				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)

				' The containing list is populated with the parent object so that only one item
				' is returned from the database. The minimum number of containing objects in the
				' relationship is zero so that autosave will not try to save the parent object
				' when saving the child list.
				.Relationship.MinOccurs = 0
				' At most one containing customer is linked to each role.
				.Relationship.MaxOccurs = 1

				' Related items in the list and its parent or containing object are matched by 
				' object name and property name and if all match the foreign keys are populated
				' from the primary keys of the parent.
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))

				' Marks the roles as aggregation children of the customer in the relationship.
				.Relationship.RelationshipType = RelationshipTypeEnum.AggregationChild

				.AccessModifier = AccessModifiers.System
			End With
			Schema.Add(oListPropertyInfo)

			' Now add the schema to the schemas collection so that is can be retrieved using the
			' GetSchema method
			Schemas.Add(Schema)

		End Sub

#End Region

#Region " Property Descriptors "

		''' <summary>
		''' Shared, so it works without an instance: it resolves the concrete item class, looks for
		''' a public static PropertyDescriptors method on it or its bases (FlattenHierarchy), and
		''' calls that with no arguments.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim oMethod As System.Reflection.MethodInfo
			Dim oType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerConstituentRole))
			oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If oMethod Is Nothing Then
				' If the item class offers no such method, the descriptors are read from the type
				' itself through TypeDescriptor.
				Return TypeDescriptor.GetProperties(oType)
			End If
			Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

#End Region

	End Class

End Namespace
