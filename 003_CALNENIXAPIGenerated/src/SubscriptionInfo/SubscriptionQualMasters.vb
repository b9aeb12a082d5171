' Holds subscription qualification master records as a typed, bindable list over
' BusinessObjectCollection, and describes how each record maps to the SUB_QUAL_MASTER table.
' InitializeClass sets the default name and namespace and resolves the concrete list and item
' types, and InitializeSchema then builds the column, code and relationship metadata from those
' fields. The keyed Fill overload loads records by putting the four key values into the shared
' Filter before calling the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members
' delegate to the base collection and cast results to ISubscriptionQualMaster. Three interface
' members throw NotImplementedException at this level, so a subclass has to supply them.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

''' <summary>
''' Serializable works together with the SerializationInfo constructor below, and ListBindable and
''' Bindable let UI data binding treat the collection as a bindable list of items.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("A collection of SubscriptionQualMaster objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class SubscriptionQualMasters
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters

	''' <summary>
	''' Parameterless constructor; all setup is left to the base class, which decides when the
	''' InitializeClass and InitializeSchema overrides run.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Scopes the collection to an organization and organization unit by passing both IDs straight
	''' to the base constructor.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection as a named child of a parent business object; InitializeClass keeps
	''' the name given here because it assigns the default name only when Name is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor that the runtime calls when it rebuilds a serialized instance;
	''' it passes the stored state to the base class unchanged.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets class-level defaults and resolves types; InitializeSchema reads _ListInterface, so this
	''' must run before it.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Only an empty name is replaced, so a name supplied through the Name/parent constructor
		' survives.
		If Me.Name.Length = 0 Then
			Me.Name = "SubscriptionQualMasters"
		End If
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
		' Each interface is stored before App.GetAPITypeForInterface maps it to a concrete type,
		' so the collection works with whatever type App registers for that interface and not with
		' this class by name.
		_ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Returns Nothing instead of throwing for an index outside 0 to Count - 1; with three items,
	''' indexes 3 and -1 both yield Nothing, and callers must check for it.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.Item
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Loads the records that match one full composite key; the four filter names are the four
	''' KeyPosition properties declared in InitializeSchema.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal QualificationDate As Date) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.Fill
		' Clearing the shared Filter first keeps criteria from an earlier query from being
		' combined with these four.
		Filter.Reset()
		Filter.Add("MasterCustomerId", MasterCustomerId)
		' Filter values are strings, so numbers go through CStr: SubCustomerId 5 becomes "5" and
		' ProductId 1234 becomes "1234"; CStr on a Date gives a culture-formatted string and
		' leaves out the time part when it is midnight.
		Filter.Add("SubCustomerId", CStr(SubCustomerId))
		Filter.Add("ProductId", CStr(ProductId))
		Filter.Add("QualificationDate", CStr(QualificationDate))
		' The parameterless base Fill does the actual load with the filter built above.
		Fill()
	End Sub

	''' <summary>
	''' The returned index is Count - 1 read after the base add, so with two items already present
	''' the new item reports index 2.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster) As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.Add
		MyBase.Add(Item)
		Return Count - 1
	End Function

	''' <summary>
	''' The base AddNew creates the item and this override only casts it to the item interface, so a
	''' type registered for the item must implement ISubscriptionQualMaster or the DirectCast
	''' throws.
	''' </summary>
	Public Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.AddNew
		Return DirectCast(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
	End Function

	''' <summary>
	''' Builds an item through BaseCreateNew and marks it new with IsNewObjectFlag; this method
	''' itself does not add the item to the collection, unlike AddNew.
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.CreateNew
		Dim NewItem As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
		NewItem.IsNewObjectFlag = True
		Return DirectCast(NewItem, CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
	End Function

	''' <summary>
	''' Typed pass-through so the interface's Remove takes an ISubscriptionQualMaster; removal is
	''' handled entirely by the base class.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Every call throws here; the member is Overridable so a derived class can provide the
	''' behaviour, and callers going through the interface depend on that override.
	''' </summary>
	Public Overridable Sub SetReadOnlyAll() Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.SetReadOnlyAll
		Throw New NotImplementedException(" SetReadOnlyAll is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' Throws on every call, like SetReadOnlyAll; the flag and the target item are never read at
	''' this level.
	''' </summary>
	Public Overridable Sub SetReadOnlyObject(ByVal blnValue As Boolean, ByVal subscriptionQualMaster As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.SetReadOnlyObject
		Throw New NotImplementedException(" SetReadOnlyObject is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' Throws on every call; any caller expecting the sorted list needs a subclass that overrides
	''' this method.
	''' </summary>
	Public Overridable Function GetSortedQualificationData() As List(Of CALNENIX.API.Core.IBusinessObject) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters.GetSortedQualificationData
		Throw New NotImplementedException(" GetSortedQualificationData is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' Builds the single schema for this collection from _ListInterface, which InitializeClass has
	''' to set first; with it still Nothing, reading FullName would throw.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim objSchema As ISchema = New Schema
		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Subscription Qual Master"
		' Maps the whole schema to one database table and not to a view or procedure.
		objSchema.TableName = "SUB_QUAL_MASTER"
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		'MasterCustomerId
		Dim propMasterCustomerId = New StringValuePropertyInfo()
		' Customer ID is key part 1, its length comes from the runtime parameter CustomerIDLength
		' and not from a fixed number, and values are uppercased and padded with '0' under the
		' Char padding direction with an empty prefix.
		With propMasterCustomerId
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Customer ID"
			.Description = "This value property displays the customer ID."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 to 4 on MasterCustomerId, SubCustomerId, ProductId and
			' QualificationDate make up the composite key; the keyed Fill and the Details
			' relationship use the same four properties, so a key change must be made in all three
			' places.
			.KeyPosition = 1
			.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.PaddingDirection = StringPaddingDirectionEnum.Char
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(propMasterCustomerId)

		'SubCustomerId
		Dim propSubCustomerId = New IntegerValuePropertyInfo()
		With propSubCustomerId
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(System.Int32)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Sub ID"
			.Description = "This value property displays the subcustomer ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			' Sub customer IDs are limited to 0 through 999.
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(propSubCustomerId)

		'ProductId
		Dim propProductId = New LongValuePropertyInfo()
		With propProductId
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product ID"
			.Description = "This value property displays the product ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MinValue = 0
			' 999999999999 is above Int32's range, so Visual Basic types the literal as Long,
			' which matches the Int64 property type; ConcurrencyId uses the same range.
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(propProductId)

		'ResponderName
		Dim propResponderName = New StringValuePropertyInfo()
		With propResponderName
			.Name = "ResponderName"
			.ColumnName = "RESPONDER_NAME"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Responder"
			.Description = "This value property displays the responder's name."
			.IsValueType = True
			' ResponderName and PersonalInfo are optional (IsRequired is not set) and are capped
			' at 80 and 100 characters.
			.MaxLength = 80
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "FULL_NAME"
		End With
		objSchema.Add(propResponderName)

		'PersonalInfo
		Dim propPersonalInfo = New StringValuePropertyInfo()
		With propPersonalInfo
			.Name = "PersonalInfo"
			.ColumnName = "PERSONAL_INFO"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Personal Info"
			.Description = "This value property displays the responder's personal information."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "varchar"
		End With
		objSchema.Add(propPersonalInfo)

		'AddedBy
		Dim propAddedBy = New StringValuePropertyInfo()
		With propAddedBy
			.Name = "AddedBy"
			' Audit columns do not share their property names: AddedBy, AddedOn, ChangedBy and
			' ChangedOn map to ADDOPER, ADDDATE, MODOPER and MODDATE; only AddedBy is required.
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(propAddedBy)

		'AddedOn
		Dim propAddedOn = New DateValuePropertyInfo()
		With propAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		objSchema.Add(propAddedOn)

		'ChangedBy
		Dim propChangedBy = New StringValuePropertyInfo()
		With propChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(propChangedBy)

		'ChangedOn
		Dim propChangedOn = New DateValuePropertyInfo()
		With propChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		objSchema.Add(propChangedOn)

		'ConcurrencyId
		Dim propConcurrencyId = New LongValuePropertyInfo()
		' ConcurrencyId is neither required nor part of the key and uses the same 0 to
		' 999999999999 range as ProductId.
		With propConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(propConcurrencyId)

		'QualificationDate
		Dim propQualificationDate = New DateValuePropertyInfo()
		With propQualificationDate
			.Name = "QualificationDate"
			.ColumnName = "QUALIFICATION_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Qualification Date"
			.Description = "This value property displays the qualification date."
			.IsValueType = True
			.IsRequired = True
			' Once the record exists the qualification date cannot change on update, since it is
			' key part 4 and the Details rows are linked through it.
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 4
			' The default is taken from the server clock with the time removed, so 14:30 on the
			' server becomes midnight of that day; it is computed when the schema is built, not
			' again for each new item.
			.DefaultValue = App.ServerDateTime.Date
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		objSchema.Add(propQualificationDate)

		'QualificationBatch
		Dim propQualificationBatch = New StringValuePropertyInfo()
		With propQualificationBatch
			.Name = "QualificationBatch"
			.ColumnName = "QUALIFICATION_BATCH"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Qualification Batch"
			.Description = "This value property displays the qualification batch."
			.IsValueType = True
			.IsRequired = True
			' Batch IDs are required, uppercased and limited to 10 characters.
			.MaxLength = 10
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "BATCH_ID"
		End With
		objSchema.Add(propQualificationBatch)

		'OrganizationId
		Dim propOrganizationId = New StringValuePropertyInfo()
		With propOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			' OrganizationId and OrganizationUnitId both use TypeRef ORG, are required, uppercased
			' and limited to 8 characters.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		objSchema.Add(propOrganizationId)

		'OrganizationUnitId
		Dim propOrganizationUnitId = New StringValuePropertyInfo()
		With propOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		objSchema.Add(propOrganizationUnitId)

		'ParentProduct
		Dim propParentProduct = New StringValuePropertyInfo()
		With propParentProduct
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Parent Product"
			.Description = "This value property displays the parent product."
			.IsValueType = True
			.IsRequired = True
			' ParentProduct and ProductCode share the PRODUCT_CODE type reference and a
			' 24-character limit, and both are required.
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(propParentProduct)

		'ProductCode
		Dim propProductCode = New StringValuePropertyInfo()
		With propProductCode
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Code"
			.Description = "This value property displays the product code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(propProductCode)

		'IndustryCode
		Dim propIndustryCode = New CodePropertyInfo()
		With propIndustryCode
			.Name = "IndustryCode"
			.ColumnName = "INDUSTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.IndustryCode)
			.Caption = "Industry"
			.Description = "This code property displays the Industry code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			' The industry, company size, job title, job function, SIC, qualification method and
			' qualification source codes all carry this same OPTION_1 parameter naming
			' AuditAgencyCode, so changing it means editing all seven definitions.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propIndustryCode)

		'CompanySizeCode
		Dim propCompanySizeCode = New CodePropertyInfo()
		With propCompanySizeCode
			.Name = "CompanySizeCode"
			.ColumnName = "COMPANY_SIZE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.CompanySizeCode)
			.Caption = "Company Size"
			.Description = "This code property displays the Company Size code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propCompanySizeCode)

		'JobTitleCode
		Dim propJobTitleCode = New CodePropertyInfo()
		With propJobTitleCode
			.Name = "JobTitleCode"
			.ColumnName = "JOB_TITLE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.JobTitleCode)
			.Caption = "Job Title"
			.Description = "This code property displays the Job Title code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propJobTitleCode)

		'JobFunctionCode
		Dim propJobFunctionCode = New CodePropertyInfo()
		With propJobFunctionCode
			.Name = "JobFunctionCode"
			.ColumnName = "JOB_FUNCTION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.JobFunctionCode)
			.Caption = "Job Function"
			.Description = "This code property displays the Job Function code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propJobFunctionCode)

		'SicCode
		Dim propSicCode = New CodePropertyInfo()
		With propSicCode
			.Name = "SicCode"
			.ColumnName = "SIC_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.SicCode)
			.Caption = "SIC Code"
			.Description = "This code property displays the SIC code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propSicCode)

		'QualificationMethodCode
		Dim propQualificationMethodCode = New CodePropertyInfo()
		With propQualificationMethodCode
			.Name = "QualificationMethodCode"
			.ColumnName = "QUALIFICATION_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.QualificationMethodCode)
			.Caption = "Qualification Method"
			.Description = "This code property displays the Qualification Method code."
			' Qualification method and qualification source are the only code properties marked
			' required.
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
			' This second parameter names the QUALIFICATION_SOURCE_CODE column instead of a
			' property name, and it is the only code parameter here whose third argument is True.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_2", "QUALIFICATION_SOURCE_CODE", True))
		End With
		objSchema.Add(propQualificationMethodCode)

		'QualificationSourceCode
		Dim propQualificationSourceCode = New CodePropertyInfo()
		With propQualificationSourceCode
			.Name = "QualificationSourceCode"
			.ColumnName = "QUALIFICATION_SOURCE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.QualificationSourceCode)
			.Caption = "Qualification Source"
			.Description = "This code property displays the Qualification Source code."
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("OPTION_1", "AuditAgencyCode", False))
		End With
		objSchema.Add(propQualificationSourceCode)

		'AuditAgencyCode
		Dim propAuditAgencyCode = New CodePropertyInfo()
		With propAuditAgencyCode
			.Name = "AuditAgencyCode"
			.ColumnName = "AUDIT_AGENCY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			' Unlike the other codes, the audit agency code is a general AppCode narrowed by a
			' Type parameter of AUDIT_AGENCY, and the other code properties refer to it.
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Audit Agency"
			.Description = "This code property displays the Audit Agency code."
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AUDIT_AGENCY", False))
		End With
		objSchema.Add(propAuditAgencyCode)

		'Details
		Dim propDetails = New ListPropertyInfo()
		' Details has no column of its own; its rows are found through the relationship pairs
		' below, and it is one-to-many with MaxOccurs and MinOccurs both set to 0.
		With propDetails
			.Name = "Details"
			.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = ""
			.Description = "This list property displays the details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Each pair links a property of this record to the same-named property on a detail
			' row, using the four key fields, and carries the CascadeAdd propagation flag.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.Add(New RelationshipPair("QualificationDate", "QualificationDate", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
		End With
		objSchema.Add(propDetails)

		'ProductInfo
		Dim propProductInfo = New ListPropertyInfo()
		' ProductInfo is one-to-one on ProductId alone, with IProduct as the item type and
		' IProducts as the collection used to fetch it.
		With propProductInfo
			.Name = "ProductInfo"
			.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Info"
			.Description = "This list property displays the product information"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
		End With
		objSchema.Add(propProductInfo)

		'SubscriberCustomer
		Dim propSubscriberCustomer = New ListPropertyInfo()
		' The subscriber customer is matched on both MasterCustomerId and SubCustomerId, the first
		' two key parts, so both must be set before the relationship can resolve.
		With propSubscriberCustomer
			.Name = "SubscriberCustomer"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscriber Customer"
			.Description = "This list property displays the Subscriber Customer information"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
		End With
		objSchema.Add(propSubscriberCustomer)

		'SubscriptionProductInfo
		Dim propSubscriptionProductInfo = New ListPropertyInfo()
		' SubscriptionProductInfo, like ProductInfo, is a one-to-one link matched only on
		' ProductId, but it targets the subscription product collection.
		With propSubscriptionProductInfo
			.Name = "SubscriptionProductInfo"
			.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Product Info"
			.Description = "This list property displays information about the subscription product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.CascadeAdd))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
		End With
		objSchema.Add(propSubscriptionProductInfo)

		'IsMostRecentPublicationInfo
		Dim propIsMostRecentPublicationInfo = New BooleanValuePropertyInfo()
		' This is the only value property without a ColumnName, so it is not mapped to the table;
		' it is optional and read-only.
		With propIsMostRecentPublicationInfo
			.Name = "IsMostRecentPublicationInfo"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Is Most Recent Publication Info"
			.Description = "This transient property is 'TRUE' if this is the most recently created information about the publication."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
		End With
		objSchema.Add(propIsMostRecentPublicationInfo)

		' The schema only takes effect once it is added to Schemas; properties defined above but
		' left out of objSchema would be missing from it.
		Schemas.Add(objSchema)
	End Sub

#Region "Property Descriptors"
	''' <summary>
	''' Shared, so callers can get the item property descriptors without an instance; the lookup
	''' uses the item type that App maps to ISubscriptionQualMaster, not this collection type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim methodInfo As System.Reflection.MethodInfo
		Dim apiType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster))
		' FlattenHierarchy together with Static and Public also finds a public shared
		' PropertyDescriptors method declared on a base class of the item type.
		methodInfo = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or
									   Reflection.BindingFlags.Public Or
									   Reflection.BindingFlags.FlattenHierarchy)
		' If the item type offers no such method, the descriptors come from standard
		' TypeDescriptor reflection over the type.
		If methodInfo Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
		Else
			' The shared method is invoked with no target and no arguments, and its result must be
			' a PropertyDescriptorCollection or the DirectCast throws.
			Return DirectCast(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function
#End Region

End Class

End Namespace
