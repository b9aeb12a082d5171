' Provides a typed, data-bindable collection of advertising media records on top of
' BusinessObjectCollection, and describes how each record maps to the ADV_MEDIA table.
' InitializeClass names the list and resolves the concrete list and item types from their
' interfaces through App. InitializeSchema then builds a single schema from the list interface's
' name, so it relies on InitializeClass having run first. Fill narrows the base filter to the
' three key fields before loading. The typed members (Item, Add, AddNew, CreateNew, Remove)
' forward to the base and present results as IAdvertisingMedia. The shared PropertyDescriptors
' method describes the item type for binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AdvertisingInfo
	''' <summary>
	''' A collection of Advertising Media objects
	''' </summary>
	<Serializable(), ListBindable(True), Bindable(True), Description("A collection of Advertising Media objects")> _
	Public Class AdvertisingMediaList
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList

		''' <summary>
		''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
		''' constructor. The class declares no fields of its own, so all of its configuration comes
		''' from the InitializeClass and InitializeSchema overrides.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' OrgId and OrgUnitId go straight to the base and are not read anywhere in this class.
		''' Fill takes its organization values as separate arguments and does not reuse these.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' The Name given here reaches the base unchanged. InitializeClass replaces the name with
		''' "AdvertisingMediaList" only when it is empty, so a list built with "MyMedia" keeps that
		''' name.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This has the deserialization constructor signature. It passes the serialized state to
		''' the base constructor without reading any of it here.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' InitializeClass sets the four type fields the base uses to know what this list holds.
		''' The interfaces are fixed here, but the concrete classes come from
		''' App.GetAPITypeForInterface at run time rather than being named in this code.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default applies only to an empty name. A list constructed with a caption such as
			' "Media" keeps it, while one made with New() gets "AdvertisingMediaList".
			If Name.Length = 0 Then
				Me.Name = "AdvertisingMediaList"
			End If
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
			Me._ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			' This must come after the line above, because it reads _ListInterface. Reversing the
			' two lines would pass Nothing to GetAPITypeForInterface.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
			' The same ordering applies here: _ItemInterface must be set before the lookup.
			' _ItemType is the class that PropertyDescriptors also resolves for IAdvertisingMedia,
			' so the list and its descriptors refer to the same concrete type.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Shadows the base indexer so callers get IAdvertisingMedia without casting. An
		''' out-of-range index returns Nothing instead of raising an exception, so callers must
		''' check for Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
			Get
				' The valid range is 0 to Items.Count - 1. With three items, index 2 returns the
				' last item, while 3 or -1 returns Nothing. An empty list returns Nothing for
				' every index.
				If (nIndex >= 0 And nIndex < MyBase.Items.Count) Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Fill loads the media records that match one organization, one organization unit and one
		''' media code, which are exactly the three key fields (KeyPosition 1 to 3) in the schema
		''' below. The actual query is left to the base Fill.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MediaCode As String)
			' Reset runs first so that criteria left by an earlier Fill on the same list are not
			' carried into this one. Calling Fill twice with different media codes should
			' therefore filter only on the second code.
			MyBase.Filter.Reset()
			' The filter names must match the schema property names exactly ("OrganizationId",
			' "OrganizationUnitId", "MediaCode"). Renaming a property in InitializeSchema without
			' changing these strings would break the link between them.
			MyBase.Filter.Add("OrganizationId", OrganizationId)
			MyBase.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			MyBase.Filter.Add("MediaCode", MediaCode)
			' Only the parameterless base Fill is called here, after all three criteria are in
			' place. Calling it before the Add lines would load with an incomplete filter.
			MyBase.Fill()
		End Sub

		''' <summary>
		''' The returned index is not taken from the base call. It is computed afterwards as Count -
		''' 1, which assumes the item went to the end of the list. For a list of two items, Add
		''' leaves Count at 3 and returns 2.
		''' </summary>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia) As Integer
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Forwards to the base AddNew and returns its result typed as IAdvertisingMedia. The base
		''' decides how the object is created and placed in the list.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
			Return MyBase.AddNew
		End Function

		''' <summary>
		''' CreateNew obtains an object from BaseCreateNew and marks it as new before returning it.
		''' This method itself does not call Add, which sets it apart from AddNew.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
			Dim item As IBusinessObject
			item = MyBase.BaseCreateNew()
			' IsNewObjectFlag is set before the object reaches the caller, so the object already
			' carries the new-object flag the first time the caller sees it.
			item.IsNewObjectFlag = True
			Return item
		End Function

		''' <summary>
		''' Typed wrapper that shadows the base Remove. Only IAdvertisingMedia arguments are
		''' accepted through this signature, and the removal itself is done by the base.
		''' </summary>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Every call throws NotImplementedException, whatever the arguments. Because the method is
		''' Overridable, only a derived class that overrides it can give it a working body. The long
		''' parameter list is never read here.
		''' </summary>
		Public Overridable Overloads Function CopyAdvertisingMedia(ByVal oSourceMedia As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia, ByVal MediaCode As String, ByVal MediaClassCode As String, ByVal Description As String, ByVal LinkedProductId As Integer, ByVal LinkedParentProduct As String, ByVal LinkedProductCode As String, ByVal LinkedProductShortName As String, ByVal LinkedProductSubsystem As String, ByVal MediaTypeCode As String, ByVal InvoiceRuleCode As String, ByVal CopyMediaProducts As Boolean, ByVal CopyProductPricing As Boolean, ByVal CopyProductGlAccounts As Boolean, ByVal CopyMediaContacts As Boolean) As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
			Throw New System.NotImplementedException(" CopyAdvertisingMedia is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' InitializeSchema describes each IAdvertisingMedia property: its column, type, caption,
		''' limits, key position, code lookup or relationship. The properties are added to one
		''' schema in the order written, and the schema is registered only at the end. Properties
		''' given a ColumnName map to ADV_MEDIA. The last group has no ColumnName and is described
		''' as transient.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim oSchema As CALNENIX.API.Core.ISchema

			oSchema = New CALNENIX.API.Core.Schema
			With oSchema
				' The schema is named after the list interface's full name. This reads
				' _ListInterface, so InitializeClass must already have run, or FullName would be
				' read from Nothing.
				.Name = Me._ListInterface.FullName
				.ItemCaption = "Advertising Media"
				.TableName = "ADV_MEDIA"
				' The schema maps to a table rather than another kind of database object, so every
				' ColumnName below refers to a column of ADV_MEDIA.
				.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


				' First part of the composite key (KeyPosition 1). It is required, limited to 8
				' characters and uppercased. It is also the first criterion Fill adds and a join
				' field for most of the relationships below.
				Dim pOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
				With pOrganizationId
					.Name = "OrganizationId"
					.ColumnName = "ORG_ID"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Organization"
					.Description = "This value property displays the organization ID."
					.IsValueType = True
					.IsRequired = True
					' IsReadOnly.OnUpdate is set only on the three key properties. Their values
					' can be supplied when a record is created but are locked once it exists,
					' which keeps child records joined through them consistent.
					.IsReadOnly.OnUpdate = True
					' The key is composite. OrganizationId is position 1, OrganizationUnitId is 2
					' and MediaCode is 3, so all three are needed to identify one media record.
					.KeyPosition = 1
					.MaxLength = 8
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					' OrganizationId and OrganizationUnitId share the "ORG" TypeRef, and both have
					' the same 8-character, uppercase limits.
					.TypeRef = "ORG"
				End With
				.Add(pOrganizationId)

				' Second key part, with the same rules as OrganizationId: required, at most 8
				' characters, uppercase and read-only after insert.
				Dim pOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
				With pOrganizationUnitId
					.Name = "OrganizationUnitId"
					.ColumnName = "ORG_UNIT_ID"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Org Unit"
					.Description = "This value property displays the Org Unit ID."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 2
					.MaxLength = 8
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "ORG"
				End With
				.Add(pOrganizationUnitId)

				' ActiveFlag defaults to True, so a record created without setting it starts out
				' active.
				Dim pActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pActiveFlag
					.Name = "ActiveFlag"
					.ColumnName = "ACTIVE_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Active"
					.Description = "This value property allows for the setting of the Active flag."
					.IsValueType = True
					.DefaultValue = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "YES_NO"
				End With
				.Add(pActiveFlag)

				' Description is required and limited to 50 characters. It shares the
				' "MEDIUM_DESCRIPTION" TypeRef with LinkedProductShortName, which has the same
				' length.
				Dim pDescription As New CALNENIX.API.Core.StringValuePropertyInfo
				With pDescription
					.Name = "Description"
					.ColumnName = "DESCR"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Description"
					.Description = "This value property displays the description."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 50
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "MEDIUM_DESCRIPTION"
				End With
				.Add(pDescription)

				' A Long is used because the allowed range goes past the Integer limit. MaxValue
				' 999999999999 has twelve digits, while Integer stops at 2147483647. The value is
				' also the join key for LinkedProductInfo, SubscriptionIssues and the issue view
				' lists.
				Dim pLinkedProductId As New CALNENIX.API.Core.LongValuePropertyInfo
				With pLinkedProductId
					.Name = "LinkedProductId"
					.ColumnName = "LINKED_PRODUCT_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Linked Product ID"
					.Description = "This value property displays the  linked product ID."
					.IsValueType = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(pLinkedProductId)

				' LinkedParentProduct and LinkedProductCode share the "PRODUCT_CODE" TypeRef and
				' the 24-character limit. Both are also marked as available for advanced search.
				Dim pLinkedParentProduct As New CALNENIX.API.Core.StringValuePropertyInfo
				With pLinkedParentProduct
					.Name = "LinkedParentProduct"
					.ColumnName = "LINKED_PARENT_PRODUCT"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Linked Parent Product"
					.Description = "This value property displays the linked parent product."
					.IsValueType = True
					.MaxLength = 24
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "PRODUCT_CODE"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(pLinkedParentProduct)

				Dim pLinkedProductCode As New CALNENIX.API.Core.StringValuePropertyInfo
				With pLinkedProductCode
					.Name = "LinkedProductCode"
					.ColumnName = "LINKED_PRODUCT_CODE"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Linked Product Code"
					.Description = "This value property displays the linked product code."
					.IsValueType = True
					.MaxLength = 24
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "PRODUCT_CODE"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(pLinkedProductCode)

				' LinkedProductSubsystem is limited to 4 characters and uppercased. Like the other
				' linked-product fields, it is optional and searchable.
				Dim pLinkedProductSubsystem As New CALNENIX.API.Core.StringValuePropertyInfo
				With pLinkedProductSubsystem
					.Name = "LinkedProductSubsystem"
					.ColumnName = "LINKED_PRODUCT_SUBSYSTEM"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Linked Subsystem"
					.Description = "This value property displays the linked product subsystem."
					.IsValueType = True
					.MaxLength = 4
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "SUBSYSTEM_CODE"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(pLinkedProductSubsystem)

				' AvailableToInvoiceDate is an optional date with no default, so a new record
				' leaves it unset until a value is supplied.
				Dim pAvailableToInvoiceDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pAvailableToInvoiceDate
					.Name = "AvailableToInvoiceDate"
					.ColumnName = "AVAILABLE_TO_INVOICE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Available to Invoice"
					.Description = "This value property displays the date the advertisement is available to invoice."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pAvailableToInvoiceDate)

				' The maximum length is read from
				' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, not
				' fixed here, so it follows the runtime setting. Values are uppercased and set to
				' pad on the left with the character "0" and no prefix.
				Dim pPublisherMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
				With pPublisherMasterCustomerId
					.Name = "PublisherMasterCustomerId"
					.ColumnName = "PUBLISHER_MAST_CUST_ID"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Publisher ID"
					.Description = "This value property displays the publisher's customer ID."
					.IsValueType = True
					.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
					.PaddingCharacter = "0"c
					.PaddingPrefix = ""
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "CUSTOMER_ID"
				End With
				.Add(pPublisherMasterCustomerId)

				' PublisherSubCustomerId ranges from 0 to 999 and defaults to 0. Together with
				' PublisherMasterCustomerId it forms the two-part customer key used by the
				' PublisherInfo relationship.
				Dim pPublisherSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pPublisherSubCustomerId
					.Name = "PublisherSubCustomerId"
					.ColumnName = "PUBLISHER_SUB_CUST_ID"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Sub ID"
					.Description = "This value property displays the publisher's subcustomer ID."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "SUB_SEQUENCE"
				End With
				.Add(pPublisherSubCustomerId)

				' AddedBy and AddedOn are required. ChangedBy and ChangedOn, defined below, are
				' not, so a record that has never been modified can leave them empty.
				Dim pAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
				With pAddedBy
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Added by"
					.Description = "This value property displays the name of the person who added the record."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "USER_ID"
				End With
				.Add(pAddedBy)

				' AddedOn is a required date. Unlike the optional date properties in this schema,
				' it must carry a value.
				Dim pAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
				With pAddedOn
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Added on"
					.Description = "This value property displays the date the record was added."
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pAddedOn)

				' ChangedBy has the same 20-character, uppercase "USER_ID" rules as AddedBy but is
				' optional.
				Dim pChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
				With pChangedBy
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Modified by"
					.Description = "This value property displays the name of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "USER_ID"
				End With
				.Add(pChangedBy)

				Dim pChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
				With pChangedOn
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Modified on"
					.Description = "This value property displays the date the record was last modified."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pChangedOn)

				' ConcurrencyId is required, defaults to 0 and may be negative. Its range is
				' symmetric, from -999999999999 to 999999999999, so it needs a Long as
				' LinkedProductId does.
				Dim pConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
				With pConcurrencyId
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Concurrency ID"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					.IsRequired = True
					.DefaultValue = 0
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(pConcurrencyId)

				' LinkedProductShortName is an optional 50-character text field. It is not marked
				' for advanced search, unlike the other linked-product text fields.
				Dim pLinkedProductShortName As New CALNENIX.API.Core.StringValuePropertyInfo
				With pLinkedProductShortName
					.Name = "LinkedProductShortName"
					.ColumnName = "LINKED_PRODUCT_SHORT_NAME"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Linked Product Name"
					.Description = "This value property displays the linked product's name."
					.IsValueType = True
					.MaxLength = 50
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "MEDIUM_DESCRIPTION"
				End With
				.Add(pLinkedProductShortName)

				' RequiresContractFlag defaults to True. AutoAddToNewContractFlag below defaults
				' to False, so a new media record requires a contract but is not added to new ones
				' automatically.
				Dim pRequiresContractFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pRequiresContractFlag
					.Name = "RequiresContractFlag"
					.ColumnName = "REQUIRES_CONTRACT_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Requires Contract"
					.Description = "This value property allows for the setting of the Requires Contract flag."
					.IsValueType = True
					.DefaultValue = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "YES_NO"
				End With
				.Add(pRequiresContractFlag)

				' Third and last key part (KeyPosition 3). It is required, limited to 24
				' characters, uppercased and read-only after insert. Every child relationship
				' below passes it on, either as MediaCode or as a product's ParentProduct.
				Dim pMediaCode As New CALNENIX.API.Core.StringValuePropertyInfo
				With pMediaCode
					.Name = "MediaCode"
					.ColumnName = "Media_Code"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Media Code"
					.Description = "This value property displays the media code."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 3
					.MaxLength = 24
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "CODE_CODE"
				End With
				.Add(pMediaCode)

				Dim pAutoAddToNewContractFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pAutoAddToNewContractFlag
					.Name = "AutoAddToNewContractFlag"
					.ColumnName = "AUTO_ADD_TO_NEW_CONTRACT_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Automatically Add To New Contract"
					.Description = "This value property allows for the setting of the Automatically Add To New Contract flag."
					.IsValueType = True
					.DefaultValue = False
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "YES_NO"
				End With
				.Add(pAutoAddToNewContractFlag)

				Dim pAdSpaceCloseDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pAdSpaceCloseDate
					.Name = "AdSpaceCloseDate"
					.ColumnName = "AD_SPACE_CLOSE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Ad Space Close Date"
					.Description = "This value property displays the Ad Space Close Date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pAdSpaceCloseDate)

				Dim pDigitalFileDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pDigitalFileDueDate
					.Name = "DigitalFileDueDate"
					.ColumnName = "DIGITAL_FILE_DUE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Digital File Due Date"
					.Description = "This value property displays the Digital File Due Date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pDigitalFileDueDate)

				Dim pArtDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pArtDueDate
					.Name = "ArtDueDate"
					.ColumnName = "ART_DUE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Art Due Date"
					.Description = "This value property displays the Art Due Date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pArtDueDate)

				Dim pCopyDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pCopyDueDate
					.Name = "CopyDueDate"
					.ColumnName = "COPY_DUE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Copy Due Date"
					.Description = "This value property displays the Copy Due Date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pCopyDueDate)

				Dim pCameraReadyDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
				With pCameraReadyDueDate
					.Name = "CameraReadyDueDate"
					.ColumnName = "CAMERA_READY_DUE_DATE"
					.Type = GetType(Date)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Camera Ready Due Date"
					.Description = "This value property displays the Camera Ready Due Date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "datetime"
				End With
				.Add(pCameraReadyDueDate)

				' The page counts (Pages, StartPage, AdvertisingPages, display and classified
				' pages) and DaysBeforeStartWebAdMaterialDue all use the range 0 to 999999999 with
				' default 0. That range fits an Integer, whose limit is 2147483647.
				Dim pPages As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pPages
					.Name = "Pages"
					.ColumnName = "PAGES"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Total Pages"
					.Description = "This value property displays the Total Pages."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pPages)

				Dim pStartPage As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pStartPage
					.Name = "StartPage"
					.ColumnName = "START_PAGE"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Start Page"
					.Description = "This value property displays the Start Page."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pStartPage)

				Dim pAdvertisingPages As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pAdvertisingPages
					.Name = "AdvertisingPages"
					.ColumnName = "ADV_PAGES"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Total"
					.Description = "This value property displays the Total Advertising Pages."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pAdvertisingPages)

				Dim pDaysBeforeStartWebAdMaterialDue As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pDaysBeforeStartWebAdMaterialDue
					.Name = "DaysBeforeStartWebAdMaterialDue"
					.ColumnName = "DAYS_BEFORE_START_WEB_AD_MATERIAL_DUE"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "No. of Days Before Web Ad Start"
					.Description = "This value property displays the No. of Days Before Web Ad Start."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pDaysBeforeStartWebAdMaterialDue)

				Dim pAdvertisingDisplayAdPages As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pAdvertisingDisplayAdPages
					.Name = "AdvertisingDisplayAdPages"
					.ColumnName = "ADV_DISPLAY_AD_PAGES"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Display Ad Pages"
					.Description = "This value property displays the Advertising Display Ad Pages."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pAdvertisingDisplayAdPages)

				Dim pAdvertisingClassifiedAdPages As New CALNENIX.API.Core.IntegerValuePropertyInfo
				With pAdvertisingClassifiedAdPages
					.Name = "AdvertisingClassifiedAdPages"
					.ColumnName = "ADV_CLASSIFIED_AD_PAGES"
					.Type = GetType(Integer)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Classified Ad Pages"
					.Description = "This value property displays the Advertising Classified Ad Pages."
					.IsValueType = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "numeric"
				End With
				.Add(pAdvertisingClassifiedAdPages)

				' InternetMediaFlag defaults to False, so a new record counts as non-internet
				' media until the flag is set.
				Dim pInternetMediaFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pInternetMediaFlag
					.Name = "InternetMediaFlag"
					.ColumnName = "INTERNET_MEDIA_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Internet Media"
					.Description = "This value property allows for the setting of the Internet Media flag."
					.IsValueType = True
					.DefaultValue = False
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "YES_NO"
				End With
				.Add(pInternetMediaFlag)

				' ClassifiedAdUnitsPerPage is stored as a Long even though its maximum of
				' 999999999 would fit an Integer. It is required with default 0, so a new record
				' passes the required check before anyone sets it.
				Dim pClassifiedAdUnitsPerPage As New CALNENIX.API.Core.LongValuePropertyInfo
				With pClassifiedAdUnitsPerPage
					.Name = "ClassifiedAdUnitsPerPage"
					.ColumnName = "CLASSIFIED_AD_UNITS_PER_PAGE"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Classified Ad Units Per Page"
					.Description = "This value property displays the Classified Ad Units PerPage."
					.IsValueType = True
					.IsRequired = True
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.TypeRef = "QUANTITY"
				End With
				.Add(pClassifiedAdUnitsPerPage)

				' Code properties hold an AppCode instead of a plain string. Each one's two
				' parameters pick the code list: Type chooses the code set and Subsystem limits it
				' to ADV. All four code properties in this schema use Subsystem "ADV".
				Dim pMediaTypeCode As New CALNENIX.API.Core.CodePropertyInfo
				With pMediaTypeCode
					.Name = "MediaTypeCode"
					.ColumnName = "MEDIA_TYPE_CODE"
					.IsValueType = True
					.PropertyType = Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Media Type"
					.Description = "This code property displays a list of Media Type codes."
					.IsRequired = True
					.IsAvailableforAdvancedSearch = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "MEDIA_TYPE", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
				End With
				.Add(pMediaTypeCode)

				' MediaClassCode follows the same pattern as MediaTypeCode with Type
				' "MEDIA_CLASS". It is required and searchable.
				Dim pMediaClassCode As New CALNENIX.API.Core.CodePropertyInfo
				With pMediaClassCode
					.Name = "MediaClassCode"
					.ColumnName = "MEDIA_CLASS_CODE"
					.IsValueType = True
					.PropertyType = Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Media Class"
					.Description = "This code property displays a list of Media Class codes."
					.IsRequired = True
					.IsAvailableforAdvancedSearch = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "MEDIA_CLASS", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
				End With
				.Add(pMediaClassCode)

				' InvoiceRuleCode is required but, unlike the media type and class codes, is not
				' marked for advanced search.
				Dim pInvoiceRuleCode As New CALNENIX.API.Core.CodePropertyInfo
				With pInvoiceRuleCode
					.Name = "InvoiceRuleCode"
					.ColumnName = "INVOICE_RULE_CODE"
					.IsValueType = True
					.PropertyType = Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Invoice Rule"
					.Description = "This code property displays a list of Invoice Rule codes."
					.IsRequired = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "INVOICE_RULE", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
				End With
				.Add(pInvoiceRuleCode)

				' ClassifiedAdSaleUnitCode is the only one of the four code properties that is not
				' required.
				Dim pClassifiedAdSaleUnitCode As New CALNENIX.API.Core.CodePropertyInfo
				With pClassifiedAdSaleUnitCode
					.Name = "ClassifiedAdSaleUnitCode"
					.ColumnName = "CLASSIFIED_AD_SALE_UNIT_CODE"
					.IsValueType = True
					.PropertyType = Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Classified Ad Sales Unit"
					.Description = "This code property displays a list of Classified Ad Sales Unit codes."
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CLASSIFIED_AD_SALE_UNIT", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
				End With
				.Add(pClassifiedAdSaleUnitCode)

				' List properties have no ColumnName. Each RelationshipPair links a property of
				' this media record to a property of the target collection. Here all three key
				' fields pass through under the same names, and the list is one-to-many.
				Dim pContractMediaList As New CALNENIX.API.Core.ListPropertyInfo
				With pContractMediaList
					.Name = "ContractMediaList"
					.Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = ""
					.Description = "This list property displays the list of media contracts."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					' The pairs here use ValuePropogationFlags.Initialize. The ad-pages view lists
					' further down use None for the same key fields, so the two groups are
					' configured differently even where the joins match.
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("MediaCode", "MediaCode", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pContractMediaList)

				' Contacts uses the same three-field join as ContractMediaList. It is the only
				' relationship in this schema with AutoDelete set to True.
				Dim pContacts As New CALNENIX.API.Core.ListPropertyInfo
				With pContacts
					.Name = "Contacts"
					.Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContacts)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = ""
					.Description = "This list property displays the different contracts."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContacts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("MediaCode", "MediaCode", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.AutoDelete = True
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pContacts)

				' Type is the single IProduct while the target collection is IProducts. The
				' relationship is one-to-one with MaxOccurs 1, and it joins this record's
				' LinkedProductId to the product's ProductId.
				Dim pLinkedProductInfo As New CALNENIX.API.Core.ListPropertyInfo
				With pLinkedProductInfo
					.Name = "LinkedProductInfo"
					.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "LinkedProductInfo"
					.Description = "This list property displays information on the linked products."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New RelationshipPair("LinkedProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pLinkedProductInfo)

				' The publisher is found by pairing the two-part customer key:
				' PublisherMasterCustomerId to MasterCustomerId and PublisherSubCustomerId to
				' SubCustomerId. The sub-customer default of 0 therefore takes part in the lookup.
				Dim pPublisherInfo As New CALNENIX.API.Core.ListPropertyInfo
				With pPublisherInfo
					.Name = "PublisherInfo"
					.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "PublisherInfo"
					.Description = "This list property displays information on the publisher."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New RelationshipPair("PublisherMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("PublisherSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pPublisherInfo)

				' Here MediaCode is matched against a product's ParentProduct rather than a
				' MediaCode field. A media record therefore relates to products whose parent
				' product equals its media code, within the same organization and unit.
				Dim pProductInfo As New CALNENIX.API.Core.ListPropertyInfo
				With pProductInfo
					.Name = "ProductInfo"
					.Type = GetType(CALNENIX.API.ProductInfo.IProducts)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "ProductInfo"
					.Description = "This list property displays information on the product."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("MediaCode", "ParentProduct", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pProductInfo)

				' OrdersRelatedToThisMediaInfo uses the same MediaCode-to-ParentProduct join as
				' ProductInfo, applied to order details instead of products.
				Dim pOrdersRelatedToThisMediaInfo As New CALNENIX.API.Core.ListPropertyInfo
				With pOrdersRelatedToThisMediaInfo
					.Name = "OrdersRelatedToThisMediaInfo"
					.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "OrdersRelatedToThisMediainfo"
					.Description = "This list property displays information on orders related to this media."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("MediaCode", "ParentProduct", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pOrdersRelatedToThisMediaInfo)

				' AdvertisingProductsInfo has the same three pairs as ProductInfo but is declared
				' OneToMany instead of OneToOne. It is also separate from the AdvertisingProducts
				' object property defined further down.
				Dim pAdvertisingProductsInfo As New CALNENIX.API.Core.ListPropertyInfo
				With pAdvertisingProductsInfo
					.Name = "AdvertisingProductsInfo"
					.Type = GetType(CALNENIX.API.ProductInfo.IProducts)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "AdvertisingProductsInfo"
					.Description = "This list property displays information on the advertising products."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("MediaCode", "ParentProduct", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pAdvertisingProductsInfo)

				' SubscriptionIssues is joined only through LinkedProductId to ProductId, with
				' propagation flag None. Organization fields and media code play no part in this
				' join.
				Dim pSubscriptionIssues As New CALNENIX.API.Core.ListPropertyInfo
				With pSubscriptionIssues
					.Name = "SubscriptionIssues"
					.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = ""
					.Description = "This list property displays the different Subscription Issues"
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("LinkedProductId", "ProductId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pSubscriptionIssues)

				' This join has no organization fields. It pairs MediaCode with MediaCode and
				' LinkedProductId with the view's SubProductId, not ProductId.
				Dim pAdvertisingProductQuantityByIssueViewList As New CALNENIX.API.Core.ListPropertyInfo
				With pAdvertisingProductQuantityByIssueViewList
					.Name = "AdvertisingProductQuantityByIssueViewList"
					.Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = "Advertising Product Quantity By Issue View"
					.Description = "List of Subscription Issues of the linked product"
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("MediaCode", "MediaCode", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.Add(New RelationshipPair("LinkedProductId", "SubProductId", True, Enumerations.ValuePropogationFlags.Initialize))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pAdvertisingProductQuantityByIssueViewList)

				' AdvMediaAdPagesViewList uses the three key fields with flag None, and its
				' relationship is one-to-many.
				Dim pAdvMediaAdPagesViewList As New CALNENIX.API.Core.ListPropertyInfo
				With pAdvMediaAdPagesViewList
					.Name = "AdvMediaAdPagesViewList"
					.Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = ""
					.Description = "This list property displays information on the advertising calculated Classified and Display Ad Pages information."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.Add(New RelationshipPair("MediaCode", "MediaCode", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pAdvMediaAdPagesViewList)

				' SubIssueAdvAdPagesViewList adds a fourth pair, LinkedProductId to ProductId, on
				' top of the three key fields. A row must therefore match both the media key and
				' the linked product.
				Dim pSubIssueAdvAdPagesViewList As New CALNENIX.API.Core.ListPropertyInfo
				With pSubIssueAdvAdPagesViewList
					.Name = "SubIssueAdvAdPagesViewList"
					.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesViewList)
					.PropertyType = Enumerations.PropertyTypeEnum.List
					.Caption = ""
					.Description = "This list property displays information on the advertising calculated Classified and Display Ad Pages information for linked product."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesViewList)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.Add(New RelationshipPair("MediaCode", "MediaCode", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.Add(New RelationshipPair("LinkedProductId", "ProductId", True, Enumerations.ValuePropogationFlags.None))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pSubIssueAdvAdPagesViewList)

				' From here on the properties have no ColumnName, so none of them maps to an
				' ADV_MEDIA column. Their descriptions call them transient. Both fetch flags
				' default to True.
				Dim pIsAdvProductToBeFetchedActive As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pIsAdvProductToBeFetchedActive
					.Name = "IsAdvProductToBeFetchedActive"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Active"
					.Description = "This transient property is TRUE if the advertising product to be fetched is Active."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = True
				End With
				.Add(pIsAdvProductToBeFetchedActive)

				' IsProductToBeFetchedNotExpired is a Boolean like the flag above. It defaults to
				' True and has no column mapping.
				Dim pIsProductToBeFetchedNotExpired As New CALNENIX.API.Core.BooleanValuePropertyInfo
				With pIsProductToBeFetchedNotExpired
					.Name = "IsProductToBeFetchedNotExpired"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Not Expired"
					.Description = "This transient property is TRUE if the product to be fetched is not expired."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = True
				End With
				.Add(pIsProductToBeFetchedNotExpired)

				' ObjectValuePropertyInfo holds a whole IPurchaseAnalysis object as the property
				' value, with no relationship pairs and no column.
				Dim pAdvertisingMediaPurchaseAnalysis As New CALNENIX.API.Core.ObjectValuePropertyInfo
				With pAdvertisingMediaPurchaseAnalysis
					.Name = "AdvertisingMediaPurchaseAnalysis"
					.Type = GetType(CALNENIX.API.Core.IPurchaseAnalysis)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Advertising Media Purchase Analysis"
					.Description = "This transient property displays the Advertising Media Purchase Analysis."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pAdvertisingMediaPurchaseAnalysis)

				' AdvertisingPercent is a Decimal with default 0 and no limits set, unlike the
				' persisted numeric properties, which all have MinValue and MaxValue.
				Dim pAdvertisingPercent As New CALNENIX.API.Core.DecimalValuePropertyInfo
				With pAdvertisingPercent
					.Name = "AdvertisingPercent"
					.Type = GetType(Decimal)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Percent"
					.Description = "This transient property displays Advertising Percent"
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = 0
				End With
				.Add(pAdvertisingPercent)

				' AdvertisingProducts is an object value of type IProducts with no relationship
				' pairs. It is distinct from the AdvertisingProductsInfo list property, which is
				' reached through its key join.
				Dim pAdvertisingProducts As New CALNENIX.API.Core.ObjectValuePropertyInfo
				With pAdvertisingProducts
					.Name = "AdvertisingProducts"
					.Type = GetType(CALNENIX.API.ProductInfo.IProducts)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = "Advertising Products"
					.Description = "This transient property displays the Advertising Products of the Media"
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				End With
				.Add(pAdvertisingProducts)

				' The four calculated values (classified, display and total advertising pages, and
				' advertising percent) are Decimals defaulting to 0. They have empty captions and
				' no column, and are set apart from the stored Integer page counts above.
				Dim pCalculatedClassifiedAdPages As New CALNENIX.API.Core.DecimalValuePropertyInfo
				With pCalculatedClassifiedAdPages
					.Name = "CalculatedClassifiedAdPages"
					.Type = GetType(Decimal)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = ""
					.Description = "This transient property displays the Calcutated Classified Ad Pages."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = 0
				End With
				.Add(pCalculatedClassifiedAdPages)

				Dim pCalculatedDisplayAdPages As New CALNENIX.API.Core.DecimalValuePropertyInfo
				With pCalculatedDisplayAdPages
					.Name = "CalculatedDisplayAdPages"
					.Type = GetType(Decimal)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = ""
					.Description = "This transient property displays the Calcutated Display Ad Pages."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = 0
				End With
				.Add(pCalculatedDisplayAdPages)

				Dim pCalculatedAdvertisingPages As New CALNENIX.API.Core.DecimalValuePropertyInfo
				With pCalculatedAdvertisingPages
					.Name = "CalculatedAdvertisingPages"
					.Type = GetType(Decimal)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = ""
					.Description = "This transient property displays the Total Calcutated Advertising Pages."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = 0
				End With
				.Add(pCalculatedAdvertisingPages)

				Dim pCalculatedAdvertisingPercent As New CALNENIX.API.Core.DecimalValuePropertyInfo
				With pCalculatedAdvertisingPercent
					.Name = "CalculatedAdvertisingPercent"
					.Type = GetType(Decimal)
					.PropertyType = Enumerations.PropertyTypeEnum.ValueType
					.Caption = ""
					.Description = "This transient property displays calculated Advertising Percent."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.ReadOnly
					.DefaultValue = 0
				End With

				' This is the last property added. It must stay inside the With block so that it
				' lands in oSchema before the schema is registered.
				.Add(pCalculatedAdvertisingPercent)
			End With

			' The schema is added to Schemas only after every property is in place, so the base
			' never sees a partly built schema.
			Me.Schemas.Add(oSchema)
		End Sub

		''' <summary>
		''' PropertyDescriptors is Shared, so it depends on no list state. It resolves the concrete
		''' item class for IAdvertisingMedia and prefers that class's own static PropertyDescriptors
		''' method. If no such method exists, it falls back to reflection over the type's
		''' properties.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim type2 As System.Type
			Dim oMI As System.Reflection.MethodInfo

			' The item interface is used, not the list interface, because the descriptors describe
			' the properties of each element, which is what binding a list of these records needs.
			type2 = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMedia))

			' The lookup finds public static methods, including ones declared on base classes
			' (FlattenHierarchy). An instance method named PropertyDescriptors would not match,
			' which leads to the fallback below.
			oMI = type2.GetMethod("PropertyDescriptors", _
					System.Reflection.BindingFlags.Static Or _
					System.Reflection.BindingFlags.Public Or _
					System.Reflection.BindingFlags.FlattenHierarchy)
			' Without a static method, TypeDescriptor.GetProperties(type2) returns the standard
			' component-model descriptors for the concrete item class.
			If oMI Is Nothing Then
				Return TypeDescriptor.GetProperties(type2)
			Else
				' The first Nothing means no target instance, because the method is static. The
				' second means no arguments. The Object result is converted implicitly to
				' PropertyDescriptorCollection on return.
				Return oMI.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class

End Namespace
