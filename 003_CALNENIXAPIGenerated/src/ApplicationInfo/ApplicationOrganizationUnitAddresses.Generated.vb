' Defines a typed, data-bindable and serializable collection of address records for one
' organization unit, where each record carries a main address and a separate payor address.
' InitializeClass names the collection and resolves the concrete list and item types from their
' interfaces. InitializeSchema then describes every property as a table column, with caption,
' maximum length, capitalization, key position and validation pattern. InitializeSchema reads
' `_ListInterface`, so InitializeClass must run before it. Fill narrows the inherited filter to
' one organization and unit and then loads. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base list, and the shared PropertyDescriptors serves data binding from the
' resolved item type.
Imports System.Diagnostics.CodeAnalysis
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
	''' <summary>
	''' A collection of ApplicationOrganizationUnitAddress objects.
	''' </summary>
	<Serializable, System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of ApplicationOrganizationUnitAddress objects.")> _
	Public Class ApplicationOrganizationUnitAddresses
		Inherits BusinessObjectCollection
		Implements IApplicationOrganizationUnitAddresses

#Region " Construction "
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Hands the organization id and then the organization unit id to the base constructor in
		''' that order, the same order Fill takes its arguments.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Both the name and the parent object go unchanged to the base constructor.
		''' InitializeClass keeps any non-empty Name it finds and only replaces an empty one.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This is the (SerializationInfo, StreamingContext) signature the runtime looks for when
		''' it rebuilds a type that uses custom serialization. Both arguments are passed straight to
		''' the base, so any state restored comes from the base class.
		''' </summary>
		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

		End Sub

#End Region

#Region " Class Members "

		''' <summary>
		''' Sets up identity and type information for the collection. The list and item types are
		''' found through interface lookups instead of being named directly, so whatever type App
		''' maps to each interface is what the collection works with.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Reads Length directly, so Name must already hold a string, possibly empty, and not
			' Nothing when this runs. An empty name becomes the class name, and a name already
			' supplied, for example through the Name constructor, is kept.
			If Me.Name.Length = 0 Then
				Me.Name = "ApplicationOrganizationUnitAddresses"
			End If
			Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
			' `_ListInterface` is set here and read later by InitializeSchema for the schema name.
			' Moving this assignment after schema construction would make that read fail on
			' Nothing.
			Me._ListInterface = GetType(IApplicationOrganizationUnitAddresses)
			' The concrete list type is whatever App maps to the list interface. The item type on
			' the following lines is resolved the same way from the item interface.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IApplicationOrganizationUnitAddress)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Silences the code-analysis design rule about indexer argument types for this indexer. It
		''' has no effect at run time.
		''' </summary>
		<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1043:UseIntegralOrStringArgumentForIndexers")> _
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationOrganizationUnitAddress
			Get
				' Any index outside 0 to Count - 1 yields Nothing instead of an exception. For
				' example, with 3 items, index 2 returns the third item, while 3 or -1 return
				' Nothing. "And" evaluates both comparisons, which is harmless here because
				' neither has side effects. Because the property is Shadows, code holding the
				' collection through a base-class reference reaches the base indexer, not this
				' bounds check.
				If nIndex >= 0 _
						And nIndex < Me.Items.Count Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads the addresses of one organization unit. The filter is cleared, given exactly two
		''' criteria, and then the inherited parameterless Fill runs with it. Overridable, so a
		''' subclass can change how the criteria are built.
		''' </summary>
		Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String)
			' Clears earlier criteria first, so calling Fill twice with different ids loads only
			' the second unit and does not combine both sets of criteria.
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("OrganizationId", OrganizationId)
			' Calls the inherited parameterless overload, which does the actual loading with the
			' filter just set.
			Fill()

		End Sub

		''' <summary>
		''' Returns the position of the new item as Count - 1, taken after the base add. With two
		''' items before the call it returns 2, the slot an append lands in.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IApplicationOrganizationUnitAddress) As Integer
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Returns whatever the base AddNew produces, cast to the item interface. The cast throws
		''' if the base produces an object that does not implement
		''' IApplicationOrganizationUnitAddress.
		''' </summary>
		Public Overloads Function AddNew() As IApplicationOrganizationUnitAddress
			Return CType(MyBase.AddNew, IApplicationOrganizationUnitAddress)
		End Function

		''' <summary>
		''' Builds an item through BaseCreateNew and marks it as new before handing it back typed.
		''' Shadows hides the base CreateNew only for callers that hold this class's type.
		''' </summary>
		Public Shadows Function CreateNew() As IApplicationOrganizationUnitAddress
			Dim val As IBusinessObject = Me.BaseCreateNew()
			' Setting the flag here is what lets later save logic treat the object as an insert
			' rather than an update of an existing row.
			val.IsNewObjectFlag = True

			Return CType(val, IApplicationOrganizationUnitAddress)
		End Function

		''' <summary>
		''' Typed pass-through to the base Remove. It adds no checks, so what happens for an item
		''' not in the list depends on the base.
		''' </summary>
		Public Overloads Sub Remove(Item As IApplicationOrganizationUnitAddress)
			MyBase.Remove(Item)
		End Sub

#End Region

#Region " Schema "

		''' <summary>
		''' Builds the single schema that maps each property of an address record to a column of its
		''' table. It is added to Schemas only after every property has been described.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema As ISchema = New Schema()
			' Depends on `_ListInterface` set in InitializeClass, so this must run after it. The
			' schema is named by the list interface's full name, not by the table.
			schema.Name = Me._ListInterface.FullName
			schema.ItemCaption = "Application Organization Unit Address"
			' Records are read from and written to a plain table of this name, as
			' DatabaseObjectType marks it a table rather than another kind of database object.
			schema.TableName = "APP_ORG_UNIT_ADDRESS"
			schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' Second part of the record key, see KeyPosition. It is required, at most 8
			' characters, forced to uppercase, and cannot be changed once the record exists
			' because it is read-only on update.
			Dim oOrganizationUnitId As New StringValuePropertyInfo()
			With oOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' KeyPosition orders the composite key independently of the order properties are
				' added. Although the unit id is added first, the key is (OrganizationId at 1,
				' OrganizationUnitId at 2).
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			schema.Add(oOrganizationUnitId)

			' First part of the record key. It has the same rules as the unit id: required, 8
			' characters, uppercase, fixed after insert, and sharing the ORG type reference.
			Dim oOrganizationId As New StringValuePropertyInfo()
			With oOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MaxLength = 8
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			schema.Add(oOrganizationId)

			' Addressee name for the main address: optional, up to 80 characters, no
			' capitalization rule.
			Dim oLabelName As New StringValuePropertyInfo()
			With oLabelName
				.Name = "LabelName"
				.ColumnName = "LABEL_NAME"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Name"
				.Description = "This value property displays the label name."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "FULL_NAME"
			End With
			schema.Add(oLabelName)

			' The four address lines share the ADDRESS_LINE type reference and an 80-character
			' limit, are optional, and keep whatever case they are entered in.
			Dim oAddress1 As New StringValuePropertyInfo()
			With oAddress1
				.Name = "Address1"
				.ColumnName = "ADDRESS_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 1"
				.Description = "This value property displays the address 1 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oAddress1)

			Dim oAddress2 As New StringValuePropertyInfo()
			With oAddress2
				.Name = "Address2"
				.ColumnName = "ADDRESS_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 2"
				.Description = "This value property displays the address 2 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oAddress2)

			Dim oAddress3 As New StringValuePropertyInfo()
			With oAddress3
				.Name = "Address3"
				.ColumnName = "ADDRESS_3"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 3"
				.Description = "This value property displays the address 3 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oAddress3)

			Dim oAddress4 As New StringValuePropertyInfo()
			With oAddress4
				.Name = "Address4"
				.ColumnName = "ADDRESS_4"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 4"
				.Description = "This value property dsplays the address 4 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oAddress4)

			' Title-cased, up to 40 characters. Together with PostalCode it is one of only two
			' properties flagged for advanced search; none of the payor fields are.
			Dim oCity As New StringValuePropertyInfo()
			With oCity
				.Name = "City"
				.ColumnName = "CITY"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "City"
				.Description = "This value property displays the city."
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Titlecase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"
				.IsAvailableforAdvancedSearch = True
			End With
			schema.Add(oCity)

			' Uses the same limits and type reference as City: 40 characters, title case,
			' ADDRESS_CITY. This differs from PayState, which is a 6-character uppercase
			' STATE_CODE.
			Dim oState As New StringValuePropertyInfo()
			With oState
				.Name = "State"
				.ColumnName = "STATE"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "State"
				.Description = "This value property displays the state."
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Titlecase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"
			End With
			schema.Add(oState)

			' Up to 15 characters with no capitalization or pattern check, so its format is not
			' constrained by this schema.
			Dim oPostalCode As New StringValuePropertyInfo()
			With oPostalCode
				.Name = "PostalCode"
				.ColumnName = "POSTAL_CODE"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Postal Code"
				.Description = "This value property displays the postal code."
				.IsValueType = True
				.MaxLength = 15
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "POSTAL_CODE"
				.IsAvailableforAdvancedSearch = True
			End With
			schema.Add(oPostalCode)

			' Phone and fax numbers, main and payor alike, all share the PHONE_NUMBER type
			' reference and a 25-character limit, and none has a validation pattern.
			Dim oPhone1 As New StringValuePropertyInfo()
			With oPhone1
				.Name = "Phone1"
				.ColumnName = "PHONE_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Phone 1"
				.Description = "This value property displays the first phone number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPhone1)

			Dim oPhone2 As New StringValuePropertyInfo()
			With oPhone2
				.Name = "Phone2"
				.ColumnName = "PHONE_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Phone 2"
				.Description = "This value property displays the second phone number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPhone2)

			Dim oFax1 As New StringValuePropertyInfo()
			With oFax1
				.Name = "Fax1"
				.ColumnName = "FAX_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fax 1"
				.Description = "This value property displays the first fax number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oFax1)

			Dim oFax2 As New StringValuePropertyInfo()
			With oFax2
				.Name = "Fax2"
				.ColumnName = "FAX_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fax 2"
				.Description = "This value property displays the second fax number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oFax2)

			' The main email fields allow 100 characters and add a validation pattern. They are
			' the only main-address properties with a pattern.
			Dim oEmail1 As New StringValuePropertyInfo()
			With oEmail1
				.Name = "Email1"
				.ColumnName = "EMAIL_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Email 1"
				.Description = "This value property displays the first email address."
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|" _
										   & "(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "EMAIL_ADDRESS"
			End With
			schema.Add(oEmail1)

			Dim oEmail2 As New StringValuePropertyInfo()
			With oEmail2
				.Name = "Email2"
				.ColumnName = "EMAIL_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Email 2"
				.Description = "This value property displays the second email address."
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|" _
										   & "(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "EMAIL_ADDRESS"
			End With
			schema.Add(oEmail2)

			' The payor block repeats the main address fields under PAY_ column names, with the
			' same lengths and type references, except for PayState and the later PayEmail and
			' PayCountryCode entries.
			Dim oPayLabelName As New StringValuePropertyInfo()
			With oPayLabelName
				.Name = "PayLabelName"
				.ColumnName = "PAY_LABEL_NAME"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Payor"
				.Description = "This value property displays the payor's label name."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "FULL_NAME"
			End With
			schema.Add(oPayLabelName)

			Dim oPayAddress1 As New StringValuePropertyInfo()
			With oPayAddress1
				.Name = "PayAddress1"
				.ColumnName = "PAY_ADDRESS_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 1"
				.Description = "This value property displays the payor's address 1 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oPayAddress1)

			Dim oPayAddress2 As New StringValuePropertyInfo()
			With oPayAddress2
				.Name = "PayAddress2"
				.ColumnName = "PAY_ADDRESS_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 2"
				.Description = "This value property displays the payor's address 2 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oPayAddress2)

			Dim oPayAddress3 As New StringValuePropertyInfo()
			With oPayAddress3
				.Name = "PayAddress3"
				.ColumnName = "PAY_ADDRESS_3"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 3"
				.Description = "This value property displays the payor's address 3 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oPayAddress3)

			Dim oPayAddress4 As New StringValuePropertyInfo()
			With oPayAddress4
				.Name = "PayAddress4"
				.ColumnName = "PAY_ADDRESS_4"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Address 4"
				.Description = "This value property displays the payor's address 4 line."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_LINE"
			End With
			schema.Add(oPayAddress4)

			Dim oPayCity As New StringValuePropertyInfo()
			With oPayCity
				.Name = "PayCity"
				.ColumnName = "PAY_CITY"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "City"
				.Description = "This value property displays the payor's city."
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Titlecase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"
			End With
			schema.Add(oPayCity)

			' Unlike State, the payor state is a short uppercase code: at most 6 characters under
			' the STATE_CODE type reference.
			Dim oPayState As New StringValuePropertyInfo()
			With oPayState
				.Name = "PayState"
				.ColumnName = "PAY_STATE"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "State"
				.Description = "This value property displays the payor's state."
				.IsValueType = True
				.MaxLength = 6
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "STATE_CODE"
			End With
			schema.Add(oPayState)

			Dim oPayPostalCode As New StringValuePropertyInfo()
			With oPayPostalCode
				.Name = "PayPostalCode"
				.ColumnName = "PAY_POSTAL_CODE"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Postal Code"
				.Description = "This value property displays the payor's postal code."
				.IsValueType = True
				.MaxLength = 15
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "POSTAL_CODE"
			End With
			schema.Add(oPayPostalCode)

			Dim oPayPhone1 As New StringValuePropertyInfo()
			With oPayPhone1
				.Name = "PayPhone1"
				.ColumnName = "PAY_PHONE_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Phone 1"
				.Description = "This value property displays the payor's first phone number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPayPhone1)

			Dim oPayPhone2 As New StringValuePropertyInfo()
			With oPayPhone2
				.Name = "PayPhone2"
				.ColumnName = "PAY_PHONE_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Phone 2"
				.Description = "This value property displays the payor's second phone number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPayPhone2)

			Dim oPayFax1 As New StringValuePropertyInfo()
			With oPayFax1
				.Name = "PayFax1"
				.ColumnName = "PAY_FAX_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fax 1"
				.Description = "This value property displays the payor's first fax number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPayFax1)

			Dim oPayFax2 As New StringValuePropertyInfo()
			With oPayFax2
				.Name = "PayFax2"
				.ColumnName = "PAY_FAX_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fax 2"
				.Description = "This value property displays the payor's second fax number."
				.IsValueType = True
				.MaxLength = 25
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PHONE_NUMBER"
			End With
			schema.Add(oPayFax2)

			' AddedBy is the only required property outside the two key fields: up to 20
			' characters, uppercase, using the USER_ID type reference.
			Dim oAddedBy As New StringValuePropertyInfo()
			With oAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(oAddedBy)

			' Uses a date-specific property description with no length limit. The lower-case
			' "datetime" type reference is used by both date columns.
			Dim oAddedOn As New DateValuePropertyInfo()
			With oAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(oAddedOn)

			' Mirrors AddedBy but is not required, since a record may never have been modified.
			Dim oChangedBy As New StringValuePropertyInfo()
			With oChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(oChangedBy)

			Dim oChangedOn As New DateValuePropertyInfo()
			With oChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(oChangedOn)

			' A Long column limited to a range of 0 to 999999999999.
			Dim oConcurrencyId As New LongValuePropertyInfo()
			With oConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				' The upper bound has twelve digits, so a value of 1000000000000 falls outside the
				' allowed range while 999999999999 is accepted.
				.MaxValue = 999999999999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			schema.Add(oConcurrencyId)

			' The payor email properties are listed after the concurrency column but follow the
			' same 100-character limit and validation pattern as Email1 and Email2.
			Dim oPayEmail1 As New StringValuePropertyInfo()
			With oPayEmail1
				.Name = "PayEmail1"
				.ColumnName = "PAY_EMAIL_1"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Pay Email 1"
				.Description = "This value property displays the payor's first email address."
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|" _
										   & "(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "EMAIL_ADDRESS"
			End With
			schema.Add(oPayEmail1)

			Dim oPayEmail2 As New StringValuePropertyInfo()
			With oPayEmail2
				.Name = "PayEmail2"
				.ColumnName = "PAY_EMAIL_2"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Pay Email 2"
				.Description = "This value property displays the payor's second email address."
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|" _
										   & "(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "EMAIL_ADDRESS"
			End With
			schema.Add(oPayEmail2)

			' A code property rather than a value property: its type is CountryCode, and it sets
			' neither a length limit nor a type reference. The payor country below is described
			' the same way.
			Dim oCountryCode As New CodePropertyInfo()
			With oCountryCode
				.Name = "CountryCode"
				.ColumnName = "COUNTRY_CODE"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CountryCode)
				.Caption = "Country"
				.Description = "This code property displays the Country code."
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
			End With
			schema.Add(oCountryCode)

			Dim oPayCountryCode As New CodePropertyInfo()
			With oPayCountryCode
				.Name = "PayCountryCode"
				.ColumnName = "PAY_COUNTRY_CODE"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CountryCode)
				.Caption = "Pay Country"
				.Description = "This code property displays the Pay Country code."
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
			End With
			schema.Add(oPayCountryCode)

			' This and IsPaymentAddress are the only properties given no ColumnName, so they have
			' no column mapping in this schema. Both start as False through DefaultValue.
			Dim oIsMailingAddress As New BooleanValuePropertyInfo()
			With oIsMailingAddress
				.Name = "IsMailingAddress"
				.Type = GetType(Boolean)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Mailing Address"
				.Description = "This transient property displays whether this is the mailing address."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.DefaultValue = False
			End With
			schema.Add(oIsMailingAddress)

			Dim oIsPaymentAddress As New BooleanValuePropertyInfo()
			With oIsPaymentAddress
				.Name = "IsPaymentAddress"
				.Type = GetType(Boolean)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Payment Address"
				.Description = "This transient property displays whether this is the payment address."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
				.DefaultValue = False
			End With
			schema.Add(oIsPaymentAddress)

			' Registers the finished schema with the collection, after every property description
			' has been added.
			Me.Schemas.Add(schema)
		End Sub

		''' <summary>
		''' Gives data binding the property list of the item type rather than of the collection. It
		''' prefers a public static PropertyDescriptors method on the resolved item type and
		''' otherwise falls back to the standard TypeDescriptor lookup.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim TheType As System.Type = App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitAddress))
			' FlattenHierarchy lets a public static method inherited from a base of the item type
			' count as found. If the type declares several overloads with this name, GetMethod
			' raises an ambiguity exception instead of choosing one.
			Dim m As System.Reflection.MethodInfo = TheType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' No such static method means the descriptors come from TypeDescriptor for the
			' resolved type, which reflects its public properties and any registered type
			' descriptors.
			If m Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(TheType)
			End If
			' Invokes with no target and no arguments, so the method found must be parameterless.
			' Its result must be a PropertyDescriptorCollection, or DirectCast throws.
			Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

#End Region

	End Class

End Namespace
