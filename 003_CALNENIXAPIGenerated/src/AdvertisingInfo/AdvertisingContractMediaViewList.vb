' Holds a bindable, serializable list of contract media rows read from the database view
' ADV_CONTRACT_MEDIA_VW, with each row exposed through the IAdvertisingContractMediaView
' interface. InitializeClass records which interfaces describe the list and its items and asks
' App.GetAPITypeForInterface for the concrete types behind them. InitializeSchema then builds one
' schema that gives every view column its type, limits, key position or code list, and registers
' it in Schemas. Fill narrows the rows by the four key columns and then calls the inherited
' parameterless Fill. Typed wrappers over the inherited indexer and add/remove calls let callers
' work with the item interface directly, and the shared PropertyDescriptors asks the item type for
' its binding metadata.
Namespace AdvertisingInfo

	''' <summary>
	''' The Serializable, ListBindable and Bindable attributes let the list be serialized and
	''' offered as a data-binding source, and the Description text is what component-model tools
	''' show for the type; the collection behaviour itself comes from BusinessObjectCollection, and
	''' the list also implements IAdvertisingContractMediaViewList.
	''' </summary>
	<Serializable(), ComponentModel.Description("A collection of Advertising Contract Media View objects"), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
    Public Class AdvertisingContractMediaViewList
		Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaViewList


        ''' <summary>
        ''' Each of the four constructors only forwards its arguments to the matching base
        ''' constructor and sets no state of its own; the default name, namespace and the list and
        ''' item types are set in InitializeClass.
        ''' </summary>
        Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' The organization and organization unit IDs are passed to the base constructor unchanged;
		''' the same two values are key positions 1 and 2 in the schema built by InitializeSchema.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the list under a name and a parent business object; InitializeClass replaces
		''' Name only when it is empty, so a name already in place when it runs is kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This has the signature that .NET formatter-based serialization calls to rebuild an
		''' object from a SerializationInfo and StreamingContext; all restoring of state is left to
		''' the base constructor.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the identity of the list: its default name, its namespace value, and the interface
		''' and concrete type for both the list and its items. InitializeSchema reads
		''' _ListInterface.FullName, so this setup has to be in place before the schema is built, or
		''' that read would be made on Nothing.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced: a list whose Name is already "MediaForContract"
			' keeps it, while one with Name = "" becomes "AdvertisingContractMediaViewList".
			If Me.Name.Length = 0 Then
				Me.Name = "AdvertisingContractMediaViewList"
			End If
			' The namespace value is set to AdvertisingInfo from NamespaceEnum, the same namespace
			' this class is declared in.
			CALNENIXNamespace = Enumerations.NamespaceEnum.AdvertisingInfo
			_ListInterface = GetType(API.AdvertisingInfo.IAdvertisingContractMediaViewList)
			' The concrete list type is whatever App.GetAPITypeForInterface maps the list
			' interface to, not a type named in this file; _ItemType is resolved the same way from
			' the item interface on the next lines.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			' The item interface stored here is the same interface the typed Item, Add, AddNew,
			' CreateNew and Remove members take or return.
			_ItemInterface = GetType(API.AdvertisingInfo.IAdvertisingContractMediaView)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Shadows the base indexer with a typed one that returns Nothing for an out-of-range index
		''' instead of failing. With 3 items, indexes 0, 1 and 2 return items, while -1 or 3 return
		''' Nothing, so callers must check the result for Nothing before using it.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.AdvertisingInfo.IAdvertisingContractMediaView
			Get
				' The index is checked against Me.Items.Count, and both bounds must hold: an index
				' of 0 on an empty list fails the second test and yields Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' The base indexer is reached only after the range check, and its result is
					' handed back as the item interface.
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

        ''' <summary>
        ''' Loads the rows for one contract media entry by filtering on exactly the four key
        ''' properties of the schema: organization, organization unit, contract and contract media.
        ''' The filter is reset first so no condition from an earlier search is left in place, then
        ''' the four conditions are added, and only then is the inherited parameterless Fill called.
        ''' Being Overridable, a derived list can replace this sequence.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ContractId As Long, ByVal ContractMediaId As Long)

			'** Initialize the filter
			Me.Filter.Reset()

			'** Search using the command synonyms
			Me.Filter.Add("ContractId", CStr(ContractId))
			' Filter keys use the schema property names such as OrganizationId, not the column
			' names such as ORG_ID, so renaming a property in InitializeSchema needs the same
			' change here; the string IDs are added exactly as received, without the uppercase
			' rule the schema declares for them.
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			' The Long IDs are turned into text with CStr to fit the string-valued filter, so a
			' ContractMediaId of 1234 is added as "1234"; ContractId is converted the same way.
			Me.Filter.Add("ContractMediaId", CStr(ContractMediaId))

			'** Fill the collection
			Me.Fill()
		End Sub

		''' <summary>
		''' Adds the item through the base collection and then returns Count - 1, the last index
		''' after the add: a list holding 3 items returns 3 once the new item is in. That number is
		''' the new item's index when the base Add places it last.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView) As Integer
			MyBase.Add(Item)
			' Count is read after the base Add, so the return value is the highest valid index at
			' that moment; on a list that was empty it is 0.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Returns whatever object the base AddNew produces, typed as the item interface; how that
		''' object is made is left to the base class.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView
			Return MyBase.AddNew()
		End Function

		''' <summary>
		''' Builds an object through BaseCreateNew and sets IsNewObjectFlag to True on it before
		''' returning it as the item interface. Nothing in this method itself places the object in
		''' the list.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView
            Dim newObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set after creation, so every object returned from here carries
            ' IsNewObjectFlag = True whatever state BaseCreateNew left it in.
            newObject.IsNewObjectFlag = True
            Return newObject
        End Function

		''' <summary>
		''' A typed pass-through to the base Remove, so at compile time only objects of the item
		''' interface can be passed.
		''' </summary>
		Public Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaView)
			MyBase.Remove(Item)
		End Sub

        ''' <summary>
        ''' Builds the single schema for this list: one property description per view column, each
        ''' with name, column, .NET type, caption, description, limits and a TypeRef or code
        ''' parameter, then registers it in Schemas. Every property goes through the same three
        ''' steps: create the typed PropertyInfo, fill it inside a With block cast to that type, and
        ''' add it with oSchema.Add. The order in which properties are added is not their key order;
        ''' KeyPosition decides that.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oProperty As CALNENIX.API.Core.PropertyInfo
            Dim oSchema As CALNENIX.API.Core.Schema

            '** Create the Schema
            oSchema = New Core.Schema
            ' The schema is named after the full name of the list interface, read from
            ' _ListInterface, which InitializeClass must already have set.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Advertising Contract Media View"
            ' TableName holds the name of the view and DatabaseObjectType marks it as a view
            ' rather than a table.
            oSchema.TableName = "ADV_CONTRACT_MEDIA_VW"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View
            ' ContractId is key position 3 even though it is declared first; in key order the four
            ' keys are OrganizationId (1), OrganizationUnitId (2), ContractId (3) and
            ' ContractMediaId (4), the same four properties Fill filters on.
            oProperty = New Core.LongValuePropertyInfo
            With CType(oProperty, Core.LongValuePropertyInfo)
                .Name = "ContractId"
                .ColumnName = "CONTRACT_ID"
                ' Int64 matches the Long argument Fill takes for this key.
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Contract ID"
                .Description = "This value property displays the contract ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' The bounds are twelve nines either side of zero, so any value of at most 12
                ' digits, positive or negative, is inside the range; ContractMediaId uses the same
                ' bounds.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The organization ID and the organization unit ID below share one shape: required, at
            ' most 8 characters, uppercase, TypeRef ORG; they hold key positions 1 and 2.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' MaxLength 8 and the UpperCase rule are declared for both organization keys,
                ' while Fill passes its arguments for these keys as received, without applying
                ' either rule.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The advertiser, bill-to and agency master customer IDs share one pattern: uppercase,
            ' left padding with the character 0, an empty PaddingPrefix and TypeRef CUSTOMER_ID.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AdvertiserMasterCustomerId"
                .ColumnName = "ADVERTISER_MAST_CUST_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Advertiser ID"
                .Description = "This value property displays the advertiser customer ID."
                .IsValueType = True
                .IsRequired = True
                ' MaxLength is read from App.ApplicationRuntimeParameters.CustomerIDLength each
                ' time the schema is built, so this limit follows that runtime setting instead of
                ' a fixed number; the bill-to and agency customer IDs read the same setting.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Sub customer IDs are Int32 values bounded to -999..999, at most three digits either
            ' way; the advertiser and bill-to sub IDs are also required with DefaultValue 0.
            oProperty = New Core.IntegerValuePropertyInfo
            With CType(oProperty, Core.IntegerValuePropertyInfo)
                .Name = "AdvertiserSubCustomerId"
                .ColumnName = "ADVERTISER_SUB_CUST_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the advertiser subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' AdvertiserCusmastsubid is an optional varchar of up to 8000 characters with no
            ' padding or capitalization rule, unlike the master ID above; its column name is in
            ' mixed case, as are those of the bill-to and agency counterparts.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AdvertiserCusmastsubid"
                .ColumnName = "Advertiser_CusMastSubID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the advertiser customer master sub ID."
                .IsValueType = True
                ' 8000 is the length given to every free-text varchar property in this schema.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Only AdvertiserLabelName and AgencyLabelName set IsAvailableforAdvancedSearch in
            ' this schema; BillLabelName and all three search-name properties leave it unset.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AdvertiserLabelName"
                .ColumnName = "ADVERTISER_LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Advertiser"
                .Description = "This value property displays the advertiser name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The advertiser search name is an optional varchar with the same 8000-character limit
            ' and no search flag.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AdvertiserSearchName"
                .ColumnName = "ADVERTISER_SEARCH_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Advertiser Search Name"
                .Description = "This value property displays the search name for the advertiser."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The bill-to master customer ID follows the advertiser ID exactly: required,
            ' uppercase, left padding with 0, and a length taken from CustomerIDLength.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MAST_CUST_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Same range, default and required flag as AdvertiserSubCustomerId.
            oProperty = New Core.IntegerValuePropertyInfo
            With CType(oProperty, Core.IntegerValuePropertyInfo)
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUST_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' BillCusmastsubid is optional with no padding or capitalization rule, the same as its
            ' advertiser counterpart.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "BillCusmastsubid"
                .ColumnName = "Bill_CusMastSubID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer mast sub ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "BillLabelName"
                .ColumnName = "BILL_LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Bill-To Name"
                .Description = "This value property displays the bill-to customer's label name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "BillSearchName"
                .ColumnName = "BILL_SEARCH_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Bill-To Search Name"
                .Description = "This value property displays the search name for the bill-to customer."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Unlike the advertiser and bill-to customer IDs, IsRequired is not set for the agency
            ' master customer ID, though it keeps the same padding, capitalization and length
            ' rules.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AgencyMasterCustomerId"
                .ColumnName = "AGENCY_MAST_CUST_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency ID"
                .Description = "This value property displays the agency customer ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The agency sub ID keeps the -999..999 bounds but sets neither IsRequired nor
            ' DefaultValue, whereas the advertiser and bill-to sub IDs are required with default
            ' 0.
            oProperty = New Core.IntegerValuePropertyInfo
            With CType(oProperty, Core.IntegerValuePropertyInfo)
                .Name = "AgencySubCustomerId"
                .ColumnName = "AGENCY_SUB_CUST_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the agency subcustomer ID."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AgencyCusmastsubid"
                .ColumnName = "Agency_CusMastSubID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency ID"
                .Description = "This value property displays the agency customer master sub ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AgencyLabelName"
                .ColumnName = "AGENCY_LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency"
                .Description = "This value property displays the agency label name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "AgencySearchName"
                .ColumnName = "AGENCY_SEARCH_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency Search Name"
                .Description = "This value property displays the search name for the agency."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The PO number is an optional free-text varchar with no capitalization rule.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "PONumber"
                .ColumnName = "PO_NUMBER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "PO Number"
                .Description = "This value property displays the PO number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The three contract dates (status, effective and expiration) are required DateTime
            ' values with TypeRef datetime and no range limits; AvailableToInvoiceDate further
            ' down is the only date left optional.
            oProperty = New Core.DateValuePropertyInfo
            With CType(oProperty, Core.DateValuePropertyInfo)
                .Name = "ContractStatusDate"
                .ColumnName = "CONTRACT_STATUS_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Status Date"
                .Description = "This value property displays the contract status date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.DateValuePropertyInfo
            With CType(oProperty, Core.DateValuePropertyInfo)
                .Name = "EffectiveDate"
                .ColumnName = "EFFECTIVE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Effective Date"
                .Description = "This value property displays the effective begin date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.DateValuePropertyInfo
            With CType(oProperty, Core.DateValuePropertyInfo)
                .Name = "ExpirationDate"
                .ColumnName = "EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Expiration Date"
                .Description = "This value property displays the expiration date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "RateCardYearCode"
                .ColumnName = "RATE_CARD_YEAR_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Rate Card Year"
                .Description = "This value property displays the rate card for the year."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Decimal bounds carry the D suffix so they are Decimal literals. FrequencyCommitment
            ' is required with default 0 and bounds -9999..9999; ActualFrequency uses the same
            ' bounds but sets neither IsRequired nor DefaultValue.
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                .Name = "FrequencyCommitment"
                .ColumnName = "FREQUENCY_COMMITMENT"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Minimum Frequency Required"
                .Description = "This value property displays the frequency commitment."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -9999D
                .MaxValue = 9999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The advertiser and agency tear sheet quantities are optional decimals bounded to
            ' -999..999.
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                .Name = "TearSheetAdvertiserQuantity"
                .ColumnName = "TEAR_SHEET_ADVERTISER_QTY"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Advertiser Tear Sheet Quantity"
                .Description = "This value property displays the advertiser tear sheet quantity."
                .IsValueType = True
                .MinValue = -999D
                .MaxValue = 999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                .Name = "TearSheetAgencyQuantity"
                .ColumnName = "TEAR_SHEET_AGENCY_QTY"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency Tear Sheet Quantity"
                .Description = "This value property displays the agency tear sheet quantity."
                .IsValueType = True
                .MinValue = -999D
                .MaxValue = 999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The agency discount override is required, with TypeRef PERCENTAGE and bounds
            ' -999.999..999.999; unlike FrequencyCommitment it has no DefaultValue.
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                .Name = "OverrideAgencyDiscountPercent"
                .ColumnName = "OVERRIDE_AGENCY_DISCOUNT_PCT"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Agency Discount"
                .Description = "This value property displays the agency's discount percentage."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                ' ActualFrequency shares the -9999..9999 bounds of FrequencyCommitment but is
                ' optional.
                .Name = "ActualFrequency"
                .ColumnName = "ACTUAL_FREQUENCY"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Actual Frequency"
                .Description = "This value property displays the actual frequency."
                .IsValueType = True
                .MinValue = -9999D
                .MaxValue = 9999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' EarnedPages is optional and uses the same -999.999..999.999 bounds as the discount
            ' percentage.
            oProperty = New Core.DecimalValuePropertyInfo
            With CType(oProperty, Core.DecimalValuePropertyInfo)
                .Name = "EarnedPages"
                .ColumnName = "EARNED_PAGES"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Earned Pages"
                .Description = "This value property displays the earned parges."
                .IsValueType = True
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' ContractMediaId completes the four-part key as position 4, with the same Int64 type
            ' and twelve-digit bounds as ContractId; Fill's ContractMediaId argument is applied to
            ' this property.
            oProperty = New Core.LongValuePropertyInfo
            With CType(oProperty, Core.LongValuePropertyInfo)
                .Name = "ContractMediaId"
                .ColumnName = "CONTRACT_MEDIA_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Contract Media"
                .Description = "This value property displays the contract media ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' MediaCode is the only required property among the media strings; the active flag,
            ' description and linked product properties are all optional.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaCode"
                .ColumnName = "MEDIA_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Code"
                .Description = "This value property displays the media code."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The active flag is held as a string, not a Boolean, with the same 8000-character
            ' varchar limit as the other media text properties.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaActiveFlag"
                .ColumnName = "MEDIA_ACTIVE_FLAG"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Active"
                .Description = "This value property allows for the setting of the Media Active flag."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaDescription"
                .ColumnName = "MEDIA_DESCR"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the media description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The four MediaLinked properties are plain optional varchar columns with no
            ' capitalization or padding rules.
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaLinkedProductId"
                .ColumnName = "MEDIA_LINKED_PRODUCT_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Linked Product ID"
                .Description = "This value property displays the media linked product ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaLinkedParentProduct"
                .ColumnName = "MEDIA_LINKED_PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Linked Parent Product"
                .Description = "This value property displays the media linked parent product."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaLinkedProductCode"
                .ColumnName = "MEDIA_LINKED_PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Linked Product Code"
                .Description = "This value property displays the media linked product code."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.StringValuePropertyInfo
            With CType(oProperty, Core.StringValuePropertyInfo)
                .Name = "MediaLinkedProductSubsystem"
                .ColumnName = "MEDIA_LINKED_PRODUCT_SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Media Linked Subsystem"
                .Description = "This value property displays the media linked product's subsystem."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' AvailableToInvoiceDate is the one DateTime property without IsRequired.
            oProperty = New Core.DateValuePropertyInfo
            With CType(oProperty, Core.DateValuePropertyInfo)
                .Name = "AvailableToInvoiceDate"
                .ColumnName = "AVAILABLE_TO_INVOICE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Available on Invoice"
                .Description = "This value property displays the date the product is available for invoice."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' Code properties differ from the data properties above: PropertyType is CodeProperty,
            ' Type is AppCode, and instead of a TypeRef or length limit each one gets a
            ' CodeParameter named Type whose value names the code type, here CONTRACT_CLASS.
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "ContractClassCode"
                .ColumnName = "CONTRACT_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Contract Class"
                .Description = "This code property displays a list of Contract Class codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "CONTRACT_CLASS", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' ContractStatusCode follows the same code-property pattern with the code type
            ' CONTRACT_STATUS and is required.
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "ContractStatusCode"
                .ColumnName = "CONTRACT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Contract Status"
                .Description = "This code property displays a list of Contract Status codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "CONTRACT_STATUS", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Rate Structure"
                .Description = "This code property displays a list of Rate Structure codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "RATE_STRUCTURE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' RateCode and WebRateCode use the code types RATE and WEB_RATE and are both required.
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Frequency Rate Code"
                .Description = "This code property displays a list of Rate Codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "RATE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "WebRateCode"
                .ColumnName = "WEB_RATE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Web Rate Code"
                .Description = "This code property displays a list of Web Rate Codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "WEB_RATE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' FrequencyStatusCode and FrequencyRuleCode are the only code properties without
            ' IsRequired; the other eight code properties in this schema set it.
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "FrequencyStatusCode"
                .ColumnName = "FREQUENCY_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Frequency Status"
                .Description = "This code property displays a list of Frequency Status codes."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "FREQUENCY_STATUS", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "FrequencyRuleCode"
                .ColumnName = "FREQUENCY_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Frequency Rule"
                .Description = "This code property displays a list of Frequency Rule codes."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "FREQUENCY_RULE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "MediaTypeCode"
                .ColumnName = "MEDIA_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Media Type"
                .Description = "This code property displays a list of Media Type codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "MEDIA_TYPE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "MediaClassCode"
                .ColumnName = "MEDIA_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Media Class"
                .Description = "This code property displays a list of Media Class codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "MEDIA_CLASS", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' InvoiceRuleCode is the last property added and uses the code type INVOICE_RULE.
            oProperty = New Core.CodePropertyInfo
            With CType(oProperty, Core.CodePropertyInfo)
                .Name = "InvoiceRuleCode"
                .ColumnName = "INVOICE_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Invoice Rule"
                .Description = "This code property displays a list of Invoice Rule codes."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New API.Core.CodeParameter("Type", "INVOICE_RULE", False))
            End With
            oSchema.Add(oProperty)
            oProperty = Nothing
            ' The schema is added to Schemas only after every property is in it; from then on
            ' Schemas holds it, so the local variable is cleared.
            Me.Schemas.Add(oSchema)
            oSchema = Nothing
        End Sub

        ''' <summary>
        ''' Declared Shared and Shadows, so it hides any base PropertyDescriptors and is called
        ''' without an instance. It resolves the concrete item type from the item interface; if that
        ''' type exposes a public shared PropertyDescriptors, its result is returned, otherwise the
        ''' standard descriptors for the type are returned.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim tp As Type
            Dim mi As Reflection.MethodInfo
            tp = App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisingContractMediaView))
            ' Static with Public limits the search to public shared methods, and FlattenHierarchy
            ' also takes in public shared members declared on base classes of the item type.
            mi = tp.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' The fallback is the component model's own descriptors for the item type, built
                ' from the type's public properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
            Else
                ' The method is shared, so it is invoked with no target object and no arguments,
                ' and the Object it returns is handed back as the PropertyDescriptorCollection.
                Return mi.Invoke(Nothing, Nothing)
            End If
        End Function


    End Class

End Namespace
