' Holds a typed, bindable list of fundraising fund product account default records on top of
' BusinessObjectCollection. InitializeClass links the list and item interfaces to concrete types
' through App, and InitializeSchema describes the FND_FUND_PRODUCT_ACCOUNT_DEFAULT table. That
' table has a three-part key (organization, org unit, fund), audit and concurrency columns,
' account code properties and an optional nested general ledger account master. The Fill overload
' loads rows by loading the shared Filter with the three key values before calling the base Fill.
' Add, AddNew, CreateNew and Remove pass through to the base collection and return items as the
' item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

	''' <summary>
	''' Serializable goes with the serialization constructor below, and Bindable and ListBindable
	''' let the collection act as a data binding source.
	''' </summary>
	<Serializable(), ComponentModel.Description("A collection of Fundraising Fund Product Account Default objects")> _
	<ComponentModel.Bindable(True)>
	<ComponentModel.ListBindable(True)>
	Public Class FundRaisingFundProductAccountDefaults
		Inherits BusinessObjectCollection
		Implements IFundRaisingFundProductAccountDefaults

#Region "Constructors"

		'Implements our usual basic constructors

		Public Sub New()
			' The default constructor leaves all setup to the base collection.
			MyBase.new
		End Sub

		''' <summary>
		''' This constructor scopes the collection to an organization and org unit, passed straight
		''' to the base class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.new(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' This constructor creates the collection as a named list under a parent business object,
		''' for example as a child list property.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.new(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization calls this constructor because the class is marked Serializable, and it
		''' hands the stored state to the matching base constructor.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

#End Region

#Region "Component Setup"

		'Initialize objects from the type dictionary

		Protected Overrides Sub InitializeClass()
			' The default name is set only when Name is empty, so a name already set, such as one
			' from the Name/ParentObject constructor, is kept.
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingFundProductAccountDefaults"
			Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			Me._ListInterface = GetType(IFundRaisingFundProductAccountDefaults)
			' The concrete list class is looked up from its interface at run time rather than
			' named here, so the type App maps to the interface is the one used.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IFundRaisingFundProductAccountDefault)
			' The item type is resolved the same way, and the indexer, AddNew and CreateNew hand
			' items back as IFundRaisingFundProductAccountDefault.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' An index outside 0 to Count - 1 returns Nothing instead of raising an error. For
		''' example, with three items, indexes -1 and 3 both give Nothing, while 0 to 2 return the
		''' stored item.
		''' </summary>
		Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingFundProductAccountDefault
			Get
				If nIndex >= 0 And nIndex < Items.Count Then Return Me.Items(nIndex)
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' This overload loads the rows matching one organization, org unit and fund, the three
		''' properties given KeyPosition 1 to 3 in InitializeSchema.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Fund As String)
			' Clearing the filter first stops criteria from an earlier Fill from being combined
			' with the new values.
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("Fund", Fund)
			' The parameterless base Fill runs against the filter just built.
			Me.Fill()
		End Sub

#End Region

#Region "Add Method"

		''' <summary>
		''' The returned index is Count - 1, read after the base Add. With two items already
		''' present, the new item is reported at index 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IFundRaisingFundProductAccountDefault) As Integer Implements IFundRaisingFundProductAccountDefaults.Add
			MyBase.Add(Item)
			Return Me.Count() - 1
		End Function

#End Region

#Region "AddNew Method"

		Public Overloads Function AddNew() As IFundRaisingFundProductAccountDefault Implements IFundRaisingFundProductAccountDefaults.AddNew
			' The base AddNew result is cast to the item interface, so callers get the typed
			' record without casting it themselves.
			Return CType(MyBase.AddNew(), IFundRaisingFundProductAccountDefault)
		End Function

#End Region

#Region "CreateNew Method"

		Public Overloads Function CreateNew() As IFundRaisingFundProductAccountDefault Implements IFundRaisingFundProductAccountDefaults.CreateNew
			Dim oItem As IBusinessObject

			' Unlike AddNew, this path builds the object through BaseCreateNew and then marks it
			' as new with IsNewObjectFlag before returning it as the item interface.
			oItem = MyBase.BaseCreateNew()
			oItem.IsNewObjectFlag = True
			Return CType(oItem, IFundRaisingFundProductAccountDefault)
		End Function

#End Region

#Region "Remove Method"

		''' <summary>
		''' Removal is delegated unchanged to the base collection.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As IFundRaisingFundProductAccountDefault) Implements IFundRaisingFundProductAccountDefaults.Remove
			MyBase.Remove(Item)
		End Sub

#End Region

#Region "Schema"

		''' <summary>
		''' This method builds one schema describing the table, its columns and its relationship,
		''' adds the property definitions in the order written below (not the order of the
		''' declarations above), and registers the schema once at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim ISchema As ISchema

			Dim lpi_AccountMaster_Temps As ListPropertyInfo

			Dim svpi_AddedBy_Temps As StringValuePropertyInfo

			Dim dvpi_AddedOn_Temps As DateValuePropertyInfo

			Dim cpi_AgencyDeferredDiscAccount_Temps As CodePropertyInfo

			Dim cpi_AgencyDiscAccount_Temps As CodePropertyInfo

			Dim svpi_ARAccountCompanyNumber_Temps As StringValuePropertyInfo

			Dim cpi_ARAccount_Temps As CodePropertyInfo

			Dim svpi_ChangedBy_Temps As StringValuePropertyInfo

			Dim dvpi_ChangedOn_Temps As DateValuePropertyInfo

			Dim cpi_ConcurrencyId_Temps As LongValuePropertyInfo

			Dim cpi_DeferredRevenueAccount_Temps As CodePropertyInfo

			Dim svpi_Fund_Temps As StringValuePropertyInfo

			Dim cpi_PplAccount_Temps As CodePropertyInfo

			Dim cpi_RevenueAccount_Temps As CodePropertyInfo

			Dim cpi_WriteoffAccount_Temps As CodePropertyInfo

			Dim svpi_OrganizationUnitId_Temps As StringValuePropertyInfo

			Dim svpi_OrganizationId_Temps As StringValuePropertyInfo

			ISchema = New Core.Schema
			' The schema is named after the full name of the list interface set in
			' InitializeClass.
			ISchema.Name = Me._ListInterface.FullName
			ISchema.ItemCaption = "Fundraising Fund Product Account Default"
			ISchema.TableName = "FND_FUND_PRODUCT_ACCOUNT_DEFAULT"
			ISchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' OrganizationId is the first key part: it is required, at most 8 characters and
			' uppercased.
			svpi_OrganizationId_Temps = New StringValuePropertyInfo
			With svpi_OrganizationId_Temps
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			ISchema.Add(svpi_OrganizationId_Temps)

			' OrganizationUnitId is the second key part, with the same length, case and type
			' reference rules as OrganizationId.
			svpi_OrganizationUnitId_Temps = New StringValuePropertyInfo
			With svpi_OrganizationUnitId_Temps
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			ISchema.Add(svpi_OrganizationUnitId_Temps)

			' Fund is the third key part: it is required, uppercased and allows up to 24
			' characters.
			svpi_Fund_Temps = New StringValuePropertyInfo
			With svpi_Fund_Temps
				.Name = "Fund"
				.ColumnName = "FUND"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund"
				.Description = "This value property displays the name of the fund."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "FUND_CODE"
			End With
			ISchema.Add(svpi_Fund_Temps)

			' The AR company number is optional, at most 5 characters, and has no capitalization
			' rule, unlike the key strings.
			svpi_ARAccountCompanyNumber_Temps = New StringValuePropertyInfo
			With svpi_ARAccountCompanyNumber_Temps
				.Name = "ARAccountCompanyNumber"
				.ColumnName = "AR_ACCOUNT_COMPANY_NUMBER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "AR Account Company Number"
				.Description = "This value property displays the AR account company number."
				.IsValueType = True
				.MaxLength = 5
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "COMPANY_NUMBER"
			End With
			ISchema.Add(svpi_ARAccountCompanyNumber_Temps)

			' AddedBy is required, while ChangedBy further down is not, so a record can exist with
			' no modifier recorded.
			svpi_AddedBy_Temps = New StringValuePropertyInfo
			With svpi_AddedBy_Temps
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			ISchema.Add(svpi_AddedBy_Temps)

			dvpi_AddedOn_Temps = New DateValuePropertyInfo
			With dvpi_AddedOn_Temps
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				' The default date is computed once, when this schema is built, so it holds the
				' date on which InitializeSchema ran.
				.DefaultValue = System.DateTime.Today.Date
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			ISchema.Add(dvpi_AddedOn_Temps)

			svpi_ChangedBy_Temps = New StringValuePropertyInfo
			With svpi_ChangedBy_Temps
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			ISchema.Add(svpi_ChangedBy_Temps)

			' ChangedOn has no default and is not required, matching the optional ChangedBy.
			dvpi_ChangedOn_Temps = New DateValuePropertyInfo
			With dvpi_ChangedOn_Temps
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			ISchema.Add(dvpi_ChangedOn_Temps)

			' ConcurrencyId is required and defaults to 0, with allowed values from -999999999999
			' through 999999999999.
			cpi_ConcurrencyId_Temps = New LongValuePropertyInfo
			With cpi_ConcurrencyId_Temps
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			ISchema.Add(cpi_ConcurrencyId_Temps)

			' Each account code property is typed as AccountNumber, and its parameters narrow the
			' lookup. Here the AR account is limited to class code A and function code AR, and the
			' parameter naming the ar_account column is the only one flagged True.
			cpi_ARAccount_Temps = New CodePropertyInfo
			With cpi_ARAccount_Temps
				.Name = "ARAccount"
				.ColumnName = "AR_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "AR Account"
				.Description = "This code property displays the AR Account."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("account_class_code", "A", False))
				.Parameters.Add(New CodeParameter("account_function_code", "AR", False))
				.Parameters.Add(New CodeParameter("account", "ar_account", True))
			End With
			ISchema.Add(cpi_ARAccount_Temps)

			cpi_AgencyDeferredDiscAccount_Temps = New CodePropertyInfo
			With cpi_AgencyDeferredDiscAccount_Temps
				.Name = "AgencyDeferredDiscAccount"
				.ColumnName = "AGENCY_DEFERRED_DISC_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "Agency Deferred Discount Account"
				.Description = "This code property displays the Agency Deferred Discount Account."
				.AccessModifier = AccessModifiers.Public
				' A comma-separated value lists several accepted class codes, here R, X and L.
				.Parameters.Add(New CodeParameter("account_class_code", "R,X,L", False))
				.Parameters.Add(New CodeParameter("account", "agency_deferred_disc_account", True))
			End With
			ISchema.Add(cpi_AgencyDeferredDiscAccount_Temps)

			cpi_AgencyDiscAccount_Temps = New CodePropertyInfo
			With cpi_AgencyDiscAccount_Temps
				.Name = "AgencyDiscAccount"
				.ColumnName = "AGENCY_DISC_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "Agency Discount Account"
				.Description = "This code property displays the Agency Discount Account."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
				.Parameters.Add(New CodeParameter("account", "agency_disc_account", True))
			End With
			ISchema.Add(cpi_AgencyDiscAccount_Temps)

			cpi_PplAccount_Temps = New CodePropertyInfo
			With cpi_PplAccount_Temps
				.Name = "PplAccount"
				.ColumnName = "PPL_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "PPL Account"
				.Description = "This code property displays the PPL Account."
				' PplAccount is read-only on both insert and update, so it cannot be set through
				' this object when saving.
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("account_class_code", "L", False))
				.Parameters.Add(New CodeParameter("account", "ppl_account", True))
			End With
			ISchema.Add(cpi_PplAccount_Temps)

			cpi_WriteoffAccount_Temps = New CodePropertyInfo
			With cpi_WriteoffAccount_Temps
				.Name = "WriteoffAccount"
				.ColumnName = "WRITEOFF_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "Write off Account"
				.Description = "This code property displays the Write-off Account."
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
				.Parameters.Add(New CodeParameter("account", "writeoff_account", True))
			End With
			ISchema.Add(cpi_WriteoffAccount_Temps)

			cpi_RevenueAccount_Temps = New CodePropertyInfo
			With cpi_RevenueAccount_Temps
				.Name = "RevenueAccount"
				.ColumnName = "REVENUE_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "Revenue Account"
				.Description = "This code property displays the Revenue Account."
				.AccessModifier = AccessModifiers.Public
				' Revenue accounts are filtered by class R and function REV only, with no
				' parameter naming the column, unlike the AR, discount, PPL and write-off
				' accounts.
				.Parameters.Add(New CodeParameter("account_class_code", "R", False))
				.Parameters.Add(New CodeParameter("account_function_code", "REV", False))
			End With
			ISchema.Add(cpi_RevenueAccount_Temps)

			cpi_DeferredRevenueAccount_Temps = New CodePropertyInfo
			With cpi_DeferredRevenueAccount_Temps
				.Name = "DeferredRevenueAccount"
				.ColumnName = "DEFERRED_REVENUE_ACCOUNT"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AccountNumber)
				.Caption = "Deferred Revenue Account"
				.Description = "This code property displays the Deferred Revenue Account."
				.AccessModifier = AccessModifiers.Public
				' Deferred revenue accepts class L or R and function DEFREV or REV.
				.Parameters.Add(New CodeParameter("account_class_code", "L,R", False))
				.Parameters.Add(New CodeParameter("account_function_code", "DEFREV,REV", False))
			End With
			ISchema.Add(cpi_DeferredRevenueAccount_Temps)

			' AccountMaster is a nested child list of general ledger account masters with zero or
			' one entry per record.
			lpi_AccountMaster_Temps = New ListPropertyInfo
			With lpi_AccountMaster_Temps
				.Name = "AccountMaster"
				.Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Account Master"
				.Description = "This list property displasy the Account Master."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The child is matched on OrganizationId and on this record's ARAccount against
				' the master's Account, and both pairs are set to propagate values to the child.
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Child))
				.Relationship.Add(New RelationshipPair("ARAccount", "Account", True, ValuePropogationFlags.Child))
				.Relationship.RelationshipType = RelationshipTypeEnum.NestedChildObject
				.AccessModifier = AccessModifiers.Public
			End With
			ISchema.Add(lpi_AccountMaster_Temps)

			' The schema is registered only after every property has been added.
			Me.Schemas.Add(ISchema)

		End Sub

#End Region

#Region "PropertyDescriptors"

		''' <summary>
		''' This shared function returns the property descriptors of the item type without needing
		''' an instance. It prefers a public static PropertyDescriptors method on the resolved type,
		''' and FlattenHierarchy lets a method declared on a base class be found too.
		''' </summary>
		Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim objType As Type
			Dim propInfo As Reflection.MethodInfo

			objType = App.GetAPITypeForInterface(GetType(IFundRaisingFundProductAccountDefault))

			propInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

			If propInfo Is Nothing Then
				' When no such method exists, the descriptors come from TypeDescriptor reflecting
				' over the item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
			Else
				' The static method is invoked with no target and no arguments, and its result is
				' cast to a PropertyDescriptorCollection.
				Return CType(propInfo.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

End Namespace
