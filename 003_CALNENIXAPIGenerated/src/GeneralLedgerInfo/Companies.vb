' Declares two related pieces of the general-ledger API. GLAccountDetail is a business object
' whose typed properties read and write named values through the base class's Getter and Setter.
' GLAccountMasters is a bindable collection of IGLAccountMaster items. Its InitializeClass
' resolves the list and item types from their interfaces. Its InitializeSchema then maps each item
' property to a column of the FGL_ACCOUNT_MASTER table and declares code lookups and related
' lists. Fill narrows loading by organization and account, and the shared PropertyDescriptors
' methods supply the binding metadata.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
#Region "GLAccountDetail"
		''' <summary>
		''' Each property of this class stores its value under a string key equal to the property's
		''' own name. Renaming a key here without matching the base store would break that
		''' property's round trip.
		''' </summary>
		<Serializable()> _
	<System.ComponentModel.Description("GL Account Detail")> _
		Public Class GLAccountDetail
		Inherits BusinessObject
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail

		#Region "Constructors/Initializers"

			''' <summary>
			''' Creates an instance with no container, row or schema, leaving all setup to the base
			''' class defaults.
			''' </summary>
			Public Sub New()
			End Sub

			''' <summary>
			''' Attaches the new object to an owning collection, which the base constructor receives
			''' as is.
			''' </summary>
			Public Sub New(ByVal Container As IBusinessObjectCollection)
				MyBase.New(Container)
			End Sub

			''' <summary>
			''' Builds the object from a container plus a data row, handing both to the base class
			''' to populate the values.
			''' </summary>
			Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
				MyBase.New(Container, Row)
			End Sub

			''' <summary>
			''' Builds the object against an explicit schema instead of one taken from a container.
			''' </summary>
			Public Sub New(ByVal Schema As ISchema)
				MyBase.new(Schema)
			End Sub

			''' <summary>
			''' Serialization constructor required by the Serializable attribute; the base class
			''' restores the state from info.
			''' </summary>
			Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
				MyBase.New(info, context)
			End Sub

			''' <summary>
			''' Reports GLAccountDetails as the collection type that holds instances of this class.
			''' </summary>
			Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
					Return GetType(GLAccountDetails)
			End Get
			End Property

		#End Region

		#Region "Member Properties"

		#Region "Organization Id"

	''' <summary>
	''' When Getter returns Nothing, CType yields Nothing here. For the Int64, Boolean and DateTime
	''' properties below, the same case yields 0, False and DateTime.MinValue respectively.
	''' </summary>
	Public Overridable Property OrganizationId() As String _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.OrganizationId
	Get
	Return CType(Me.Getter("OrganizationId"), String)
	End Get
	Set(ByVal Value As System.String)
	Setter("OrganizationId", Value)
	End Set
	End Property

		#End Region

		#Region "Segment Number"

	''' <summary>
	''' The setter accepts any Int64 value; nothing in this property checks its range.
	''' </summary>
	Public Overridable Property SegmentNumber() As Int64 _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.SegmentNumber
	Get
	Return CType(Me.Getter("SegmentNumber"), Int64)
	End Get
	Set(ByVal Value As System.Int64)
	Setter("SegmentNumber", Value)
	End Set
	End Property

		#End Region

		#Region "Segment Value"

	Public Overridable Property SegmentValue() As String _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.SegmentValue
	Get
	Return CType(Me.Getter("SegmentValue"), String)
	End Get
	Set(ByVal Value As System.String)
	Setter("SegmentValue", Value)
	End Set
	End Property

		#End Region

		#Region "Segment Value Description"

	Public Overridable Property SegmentValueDescription() As String _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.SegmentValueDescription
	Get
	Return CType(Me.Getter("SegmentValueDescription"), String)
	End Get
	Set(ByVal Value As System.String)
	Setter("SegmentValueDescription", Value)
	End Set
	End Property

		#End Region

		#Region "Active"

	''' <summary>
	''' A stored value of Nothing reads back as False, because of how the VB CType conversion treats
	''' Nothing.
	''' </summary>
	Public Overridable Property ActiveFlag() As Boolean _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.ActiveFlag
	Get
	Return CType(Me.Getter("ActiveFlag"), Boolean)
	End Get
	Set(ByVal Value As System.Boolean)
	Setter("ActiveFlag", Value)
	End Set
	End Property

		#End Region

		#Region "Added by"

	''' <summary>
	''' The audit properties from here down have no setter. Their values can only come from what the
	''' base store already holds, such as a loaded row.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.AddedBy
	Get
	Return CType(Me.Getter("AddedBy"), String)
	End Get
	End Property

		#End Region

		#Region "Added on"

	''' <summary>
	''' An absent value converts to DateTime.MinValue rather than raising an error.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As System.DateTime _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.AddedOn
	Get
	Return CType(Me.Getter("AddedOn"), System.DateTime)
	End Get
	End Property

		#End Region

		#Region "Modified by"

	Public Overridable ReadOnly Property ChangedBy() As String _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.ChangedBy
	Get
	Return CType(Me.Getter("ChangedBy"), String)
	End Get
	End Property

		#End Region

		#Region "Modified on"

	Public Overridable ReadOnly Property ChangedOn() As System.DateTime _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.ChangedOn
	Get
	Return CType(Me.Getter("ChangedOn"), System.DateTime)
	End Get
	End Property

		#End Region

		#Region "Concurrency ID"

	''' <summary>
	''' ConcurrencyId reads back as 0 when Getter returns Nothing.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Int64 _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.ConcurrencyId
	Get
	Return CType(Me.Getter("ConcurrencyId"), Int64)
	End Get
	End Property

		#End Region

		#Region "Account Structure"

	''' <summary>
	''' The value from Getter is cast to the structure interface. A stored object that does not
	''' implement IGLAccountStructure makes CType throw.
	''' </summary>
	Public Overridable ReadOnly Property GLAccountStructure() As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail.GLAccountStructure
	Get
	Return CType(Me.Getter("GLAccountStructure"), CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure)
	End Get
	End Property

		#End Region

		#End Region

		#Region "Member Functions"

		''' <summary>
		''' Public, shared and parameterless, this method has the shape that
		''' GLAccountMasters.PropertyDescriptors looks up by reflection on an item type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Props fixes the display order of these ten names when the result is sorted.
			' GLAccountStructure is not among them.
			Dim Props() As String = {"OrganizationId","SegmentNumber","SegmentValue","SegmentValueDescription","ActiveFlag","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId"}
			' A one-element attribute array, passed below as the filter for property lookup.
			Dim Attr(0) As Attribute
			Attr(0) = new System.ComponentModel.BindableAttribute(True)
			' The type is resolved through App.GetAPITypeForInterface instead of
			' GetType(GLAccountDetail), so the descriptors describe whatever class the application
			' maps to the interface. Sort places the names in Props first, in their given order.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail)), Attr).Sort(Props)
		End Function

		#End Region

	End Class
#End Region
#Region "GLAccountMasters"
''' <summary>
''' Marked Bindable and ListBindable so data-binding UI can treat this collection as a list source.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of GLAccountMaster objects.")>
<System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class GLAccountMasters
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters

	#Region "Constructors/Initializers"

	''' <summary>
	''' The parameterless constructor does nothing here; naming and type setup happen in
	''' InitializeClass.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Scopes the collection to an organization and an organizational unit, passing both ids to the
	''' base class.
	''' </summary>
	Public Sub New (ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New (OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection as a named child of a parent business object.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.new(Name, ParentObject)
	End Sub

	''' <summary>
	''' Serialization constructor; the base class restores the collection's state.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

'This function instantiates default values
Protected Overrides Sub InitializeClass()
		' An empty name falls back to the class name. A name already given, for example by the
		' parent-object constructor, is kept.
		If Name.Length = 0 Then Name = "GLAccountMasters" 'Do not localize
		
		' Tags the collection with the GeneralLedgerInfo namespace.
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo
		Me._ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
		' The concrete list type is resolved from the interface, so the application's
		' interface-to-type mapping decides the class actually used.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

		Me._ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
		' The item type is resolved the same way from IGLAccountMaster. Items created by the base
		' class depend on this value.
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub
	#End Region

	#Region "Overrides"

	#Region "Collection Item Access"

	''' <summary>
	''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing. With three items,
	''' index 3 and index -1 both yield Nothing, so callers must test the result.
	''' </summary>
	Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.Item
		Get
			' And evaluates both sides, which is harmless here because neither comparison can
			' fail.
			If nIndex >= 0 And nIndex < MyBase.Items.Count Then
				Item = CType(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
			Else
				Item = Nothing
			End If
		End Get
	End Property

'Begin seg_acct.FILL1 "seg_acct.FILL1"
Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal Account As String) Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.Fill
	' Resetting first means OrganizationId and Account are the only criteria this method adds, so
	' an earlier filter does not narrow this load.
	Me.Filter.Reset()
Me.Filter.Add("OrganizationId", OrganizationId)
' The key "Account" matches the schema property with KeyPosition 2. Together with OrganizationId
' it names the full composite key.
Me.Filter.Add("Account", Account)
		' The parameterless base Fill does the actual load using the filter just built.
		Me.Fill()
End Sub
'End seg_acct.FILL1 "seg_acct.FILL1"

	#End Region

	#Region "Add, AddNew, CreateNew, Insert, Remove"

	''' <summary>
	''' Takes the typed item, widens it to IBusinessObject for the base Add, and returns a position.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster) As Integer _
        Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.Add
        MyBase.Add(CType(Item, IBusinessObject))
        ' Count - 1 is the last slot after the base Add. With two existing items, this returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>
    '''     ' Overloaded method to add a new object to the collection and return an object
    ''' reference to it.
    ''' </summary>
    ''' <remarks></remarks>

	Public Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster _
        Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.AddNew
        ' Casting Me to BindingList(Of IBusinessObject) routes the call to the binding list's
        ' AddNew. The item it creates is then narrowed to IGLAccountMaster; a result that does not
        ' implement it makes CType throw.
        Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
    End Function

    ''' <summary>
    '''     ' Overloaded method to create a new object within the collection and return an object
    ''' reference to it.
    ''' </summary>
    ''' <remarks></remarks>

	Public Overloads Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster _
        Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.CreateNew
        ' BaseCreateNew builds the item from the base class's settings, using the item type
        ' resolved in InitializeClass.
        Dim Item As IBusinessObject = MyBase.BaseCreateNew()

        ' Flags the item as new, so later base-class logic can tell it apart from a loaded record.
        Item.IsNewObjectFlag = True

        Return CType(Item, CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
    End Function

	''' <summary>
	''' Removes by reference through the base collection after widening to IBusinessObject.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster) _
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

	#End Region

	#End Region

#Region "Member Property Schema"

	#Region "InitializeSchema"

	''' <summary>
	''' Builds one schema describing the item type and registers it in Schemas. Each property block
	''' below fills in its own info object and adds it in turn.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Schema()

		' This reads _ListInterface, so InitializeClass must already have run. If _ListInterface
		' were still Nothing, FullName would throw.
		Schema.Name = Me._ListInterface.FullName
		Schema.ItemCaption = "GL Account Master" 'Do not localize
		' The value properties below bind to columns of this table through their ColumnName.
		Schema.TableName = "FGL_ACCOUNT_MASTER"
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		' Each property gets its own variable and is set to Nothing after Schema.Add. Only the
		' local reference is dropped; the schema keeps the object.
		Dim prop As StringValuePropertyInfo 'Organization Id

			prop = New StringValuePropertyInfo
			With prop
				 .Name = "OrganizationId"	'Do not localize
					.ColumnName = "ORG_ID"
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization" 'Do not localize
				.Description = "This value property displays the organization ID." 'Do not localize
				.IsValueType = True
					.IsRequired = True
					' OrganizationId is the first part of the composite key, with Account second.
					.KeyPosition = 1
					' Organization ids are limited to 8 characters and carry an uppercase
					' capitalization rule.
					.MaxLength = 8
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "ORG"
				End With
				Schema.Add(prop)
				' Drops only the local reference; the schema keeps the object.
				prop = Nothing
			

		Dim prop1 As StringValuePropertyInfo 'Account

			prop1 = New StringValuePropertyInfo
			With prop1
				 .Name = "Account"	'Do not localize
					.ColumnName = "ACCOUNT"
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "GL Account" 'Do not localize
				.Description = "This value property displays the GL account." 'Do not localize
				.IsValueType = True
					.IsRequired = True
					' Account is the second key part, up to 32 characters, and has no
					' capitalization rule, unlike OrganizationId.
					.KeyPosition = 2
					.MaxLength = 32
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "ACCOUNT_NO"
				End With
				Schema.Add(prop1)
				prop1 = Nothing
			

		Dim prop2 As StringValuePropertyInfo 'Description

			prop2 = New StringValuePropertyInfo
			With prop2
				 .Name = "Description"	'Do not localize
					.ColumnName = "DESCRIPTION"
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Description" 'Do not localize
				.Description = "This value property the account description." 'Do not localize
				.IsValueType = True
					.IsRequired = True
					' Description is required and capped at 50 characters.
					.MaxLength = 50
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "MEDIUM_DESCRIPTION"
				End With
				Schema.Add(prop2)
				prop2 = Nothing
			

		Dim prop3 As BooleanValuePropertyInfo 'Active

			prop3 = New BooleanValuePropertyInfo
			With prop3
				 .Name = "ActiveFlag"	'Do not localize
					.ColumnName = "ACTIVE_FLAG"
					.Type = GetType(System.Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Active" 'Do not localize
				.Description = "This value property allows for the setting of the Active flag." 'Do not localize
				.IsValueType = True
					' ActiveFlag has a default of True and, unlike most properties here, is not
					' marked required.
					.DefaultValue = true
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "YES_NO"
				End With
				Schema.Add(prop3)
				prop3 = Nothing
			

		Dim prop4 As StringValuePropertyInfo 'Added by

			prop4 = New StringValuePropertyInfo
			With prop4
				 .Name = "AddedBy"	'Do not localize
					.ColumnName = "ADDOPER"
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added by" 'Do not localize
				.Description = "This value property displays the name of the person who created the record." 'Do not localize
				.IsValueType = True
					.IsRequired = True
					' AddedBy is required and uppercase, with at most 20 characters. ChangedBy
					' below has the same length and case rules but is not required.
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "USER_ID"
				End With
				Schema.Add(prop4)
				prop4 = Nothing
			

		Dim prop5 As DateValuePropertyInfo 'Added on

			prop5 = New DateValuePropertyInfo
			With prop5
				 .Name = "AddedOn"	'Do not localize
					.ColumnName = "ADDDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added on" 'Do not localize
				.Description = "This value property displays the date the record was added." 'Do not localize
				.IsValueType = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "datetime"
				End With
				Schema.Add(prop5)
				prop5 = Nothing
			

		Dim prop6 As StringValuePropertyInfo 'Modified by

			prop6 = New StringValuePropertyInfo
			With prop6
				 .Name = "ChangedBy"	'Do not localize
					.ColumnName = "MODOPER"
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified by" 'Do not localize
				.Description = "This value property displays the name of the person who last modified the record." 'Do not localize
				.IsValueType = True
					' ChangedBy has no IsRequired setting, so a record that was never modified can
					' leave it empty.
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "USER_ID"
				End With
				Schema.Add(prop6)
				prop6 = Nothing
			

		Dim prop7 As DateValuePropertyInfo 'Modified on

			prop7 = New DateValuePropertyInfo
			With prop7
				 .Name = "ChangedOn"	'Do not localize
					.ColumnName = "MODDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified on" 'Do not localize
				.Description = "This value property displays the date the record was last modified." 'Do not localize
				.IsValueType = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "datetime"
				End With
				Schema.Add(prop7)
				prop7 = Nothing
			

		Dim prop8 As LongValuePropertyInfo 'Concurrency ID

			prop8 = New LongValuePropertyInfo
			With prop8
				 .Name = "ConcurrencyId"	'Do not localize
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(System.Int64)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency ID" 'Do not localize
				.Description = "This value property displays the concurrency ID." 'Do not localize
				.IsValueType = True
				' ConcurrencyId is bounded to 0 through 999999999999. That upper bound exceeds the
				' Integer range, so the literal is a Long and fits the Int64 type.
				.MinValue = 0
				.MaxValue = 999999999999
						.AccessModifier = Enumerations.AccessModifiers.Restricted
			 .TypeRef = "CONCURRENCY_ID"
				End With
				Schema.Add(prop8)
				prop8 = Nothing
			

		Dim prop9 As CodePropertyInfo 'Classification

			prop9 = New CodePropertyInfo
			With prop9
				 .Name = "AccountClassCode"	'Do not localize
					.ColumnName = "ACCOUNT_CLASS_CODE"
					' Code properties use AppCode as their type rather than a plain string. The
					' Subsystem and Type parameters select which code set applies.
					.IsValueType = True									' Does this property represent a simple value or a data construct.
					.PropertyType = Enumerations.PropertyTypeEnum.CodeType
					.Type = getType(CALNENIX.API.Core.AppCode)				'The System.Type of the underlying data type
				.Caption = "Classification" 'Do not localize
				.Description = "Account Class Code" 'Do not localize
					.IsRequired = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
					' Classification codes come from the FGL subsystem's ACCOUNT_CLASS set.
					.Parameters.Add(new CodeParameter("Subsystem", "FGL"))
					.Parameters.Add(new CodeParameter("Type", "ACCOUNT_CLASS"))
				End With
				Schema.Add(prop9)
				prop9 = Nothing
			

		Dim prop10 As CodePropertyInfo 'Account Function

			prop10 = New CodePropertyInfo
			With prop10
				 .Name = "AccountFunctionCode"	'Do not localize
					.ColumnName = "ACCOUNT_FUNCTION_CODE"
					.IsValueType = True									' Does this property represent a simple value or a data construct.
					.PropertyType = Enumerations.PropertyTypeEnum.CodeType
					.Type = getType(CALNENIX.API.Core.AppCode)				'The System.Type of the underlying data type
				.Caption = "Account Function" 'Do not localize
				.Description = "Account Function" 'Do not localize
					.IsRequired = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
					' Account function codes come from the APP subsystem instead of FGL, with the
					' ACCOUNT_FUNCTION type.
					.Parameters.Add(new CodeParameter("Subsystem", "APP"))
					.Parameters.Add(new CodeParameter("Type", "ACCOUNT_FUNCTION"))
				End With
				Schema.Add(prop10)
				prop10 = Nothing
			

		Dim prop11 As CodePropertyInfo 'Company

			prop11 = New CodePropertyInfo
			With prop11
				 .Name = "CompanyNumber"	'Do not localize
					.ColumnName = "COMPANY_NUMBER"
					.IsValueType = True									' Does this property represent a simple value or a data construct.
					.PropertyType = Enumerations.PropertyTypeEnum.CodeType
					' CompanyNumber uses FGLCompanyLookup rather than AppCode as its code type.
					.Type = getType(CALNENIX.API.Core.FGLCompanyLookup)				'The System.Type of the underlying data type
				.Caption = "Company" 'Do not localize
				.Description = "Company" 'Do not localize
					.IsRequired = True
					' CompanyNumber can be set on insert but is read-only on update, and it is
					' offered in advanced search.
					.IsReadOnly.OnUpdate = True
					.IsAvailableforAdvancedSearch = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
					' Unlike the Subsystem and Type pairs above, this parameter names ORG_ID on
					' both sides and passes a third argument of True.
					.Parameters.Add(new CodeParameter("ORG_ID", "ORG_ID",True))
				End With
				Schema.Add(prop11)
				prop11 = Nothing
			

		' List properties have no ColumnName. They link to another collection through the
		' relationship pairs instead of a column.
		Dim prop12 As ListPropertyInfo 'Organization Info

			  prop12 = New ListPropertyInfo
			  With prop12
				.Name = "OrganizationInfo"
				  .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganization)
				  .PropertyType = Enumerations.PropertyTypeEnum.List

				  .Caption = "Organization Info" 'Do not localize
				  .Description = "This list property displays orginization information." 'Do not localize
				  .IsValueType = False

				  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
				  ' Zero or one related organization, matched on OrganizationId on both sides.
				  .Relationship.MinOccurs = 0
				  .Relationship.MaxOccurs = 1
				  .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
				  ' OneToOne here matches the MinOccurs 0 and MaxOccurs 1 bounds above.
				  .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

			  		.AccessModifier = Enumerations.AccessModifiers.Restricted
			  End With
			  Schema.Add(prop12)
			  prop12 = Nothing
			

		' Links each account to AR transaction details that share both its OrganizationId and its
		' Account.
		Dim prop13 As ListPropertyInfo 'Accounting Transactions

			  prop13 = New ListPropertyInfo
			  With prop13
				.Name = "ARTransactionDetails"
				  .Type = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
				  .PropertyType = Enumerations.PropertyTypeEnum.List

				  .Caption = "Accounting Transactions" 'Do not localize
				  .Description = "This list property displays the AR transaction details." 'Do not localize
				  .IsValueType = False

				  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
				  .Relationship.MinOccurs = 0
				  ' MaxOccurs is 0 here, unlike the value of 1 on OrganizationInfo.
				  .Relationship.MaxOccurs = 0
				  .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
				  ' The second pair makes the match use both key parts. An organization match
				  ' alone would pull in other accounts' transactions.
				  .Relationship.Add(New RelationshipPair("Account", "Account"))
				  .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ManyToMany


			  		.AccessModifier = Enumerations.AccessModifiers.Restricted
			  End With
			  Schema.Add(prop13)
			  prop13 = Nothing
			

		' Defined without a ColumnName, so this property does not map to a table column as the
		' value properties above do.
		Dim prop14 As StringValuePropertyInfo 'IsValidSegmentAccount

			prop14 = New StringValuePropertyInfo
			With prop14
				 .Name = "IsValidSegmentAccount"	'Do not localize
					.Type = GetType(System.String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "IsValidSegmentAccount" 'Do not localize
				.Description = "This transient property returns TRUE if the sement account is valid." 'Do not localize
				.IsValueType = True
						.AccessModifier = Enumerations.AccessModifiers.Restricted
				' Defaults to the string "N"; the Type is String, not Boolean.
				.DefaultValue = "N"
				End With
				Schema.Add(prop14)
				prop14 = Nothing
			

		' The schema takes effect only once it is added here, after every property block has been
		' added to it.
		Me.Schemas.Add(Schema)
    End Sub

	#End Region

	#End Region

	#Region "Override Functions"
	#Region "PropertyDescriptors"
	''' <summary>
	''' Shadows hides the base class's shared method of the same name. Callers through the base type
	''' get that one, not this.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim provider As System.Reflection.MethodInfo
		Dim Type As Type

		' Descriptors describe the item type, not this collection, resolved through the same
		' interface mapping InitializeClass uses.
		Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster))

		' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors method
		' declared on a base class of the item type.
		provider = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy) 'The type to be reflected may expose a static method which can provide custom schemas

		' If a provider is found, its custom descriptor collection is used; otherwise
		' TypeDescriptor reflects the item type's own properties.
		If Not provider Is Nothing Then
			'The type exposes a static method that provides custom schemas.
			Dim schemas As System.ComponentModel.PropertyDescriptorCollection

			' Invoke gets Nothing as the target because the method is shared, and Nothing as the
			' arguments because it takes none. A provider with parameters would fail here.
			schemas = ctype(provider.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

			' Returns the provider's collection unchanged; no extra sort or filter is applied at
			' this level.
			Return schemas
		Else
			'The type has no such method. Provide schemas based off of the defined properties.
			Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
		End If
	End Function
		#End Region
#End Region
End Class
#End Region
End Namespace
