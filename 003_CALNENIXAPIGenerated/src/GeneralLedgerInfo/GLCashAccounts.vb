' Defines a bindable, serializable collection of GL cash account records and the metadata that
' maps each record to the FGL_CASH_ACCOUNT table. InitializeClass names the collection and
' resolves its list and item types from their interfaces. InitializeSchema then builds a single
' schema from those fields, describing every column, key, code lookup and child relationship. The
' Fill overload narrows the base loader to one key before loading, and the typed members wrap base
' collection calls so callers see the cash account interface. The shared PropertyDescriptors
' exposes the item type's descriptors for data binding.
Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo

	''' <summary>
	''' The Serializable attribute pairs with the SerializationInfo constructor below, and
	''' ListBindable and Bindable let UI data binding treat the collection as a bindable list.
	''' </summary>
	<System.Serializable(), Description("A collection of GLCashAccount objects."), ListBindable(True), Bindable(True)> _
	Public Class GLCashAccounts
		Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts


#Region "Constructors"

        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor; any setup this class
        ''' adds happens in the InitializeClass and InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit to the base collection, which can then
        ''' scope the records it works with.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Builds the collection as a named child of a parent business object, as used when it
        ''' hangs off another object.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute; the base restores
        ''' state from the serialization info.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Must run before InitializeSchema, because the schema name is read from _ListInterface,
        ''' which is only assigned here.
        ''' </summary>
        Protected Overloads Overrides Sub InitializeClass()
            ' A name already given through the named constructor is kept; only an empty name falls
            ' back to the default.
            If Me.Name.Length() = 0 Then
                Me.Name = "GLCashAccounts"
            End If

            ' Tags the collection with the general ledger namespace value.
            Me.CALNENIXNamespace = NamespaceEnum.GeneralLedgerInfo


            ' The interfaces are fixed at compile time, while the concrete classes are looked up
            ' at run time, so the registered implementation is the one used.
            Me._ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts)
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccount)
            ' _ItemType is the class the base collection uses for its items, resolved in the same
            ' way as the list type.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Typed indexer. An out-of-range index yields Nothing instead of an exception, so callers
        ''' must check the result for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts.Item
            Get
                ' For example, with three items, indexes 0 to 2 return an item, while 3 or -1 fall
                ' through to Nothing. The bounds are taken from Items.Count.
                If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
                    ' The cast only changes the static type; the base item is already an instance
                    ' of the resolved item type.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLCashAccount)
                End If
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Loads the records that match all four key columns, which are the same four marked
        ''' KeyPosition 1 to 4 in the schema. The parameters arrive in key order (organization,
        ''' unit, receipt type, debit account), but the filter is added in a different order.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ReceiptTypeCode As String, DebitAccount As String) Implements IGLCashAccounts.Fill
            ' Clears criteria left over from an earlier call; without it, repeated Fill calls
            ' would stack conditions and could match nothing.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("DebitAccount", DebitAccount)
            Me.Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
            ' The parameterless Fill performs the load and reads the criteria just placed on
            ' Filter.
            Me.Fill()
        End Sub


        ''' <summary>
        ''' Returns the position of the item just added, taken as the last index. For example, with
        ''' two items present the count becomes 3 and the method returns 2.
        ''' </summary>
        Public Overloads Function Add(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' The base result is returned as the cash account interface through an implicit
        ''' conversion.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Creates a record through BaseCreateNew and marks it as new, so later persistence treats
        ''' it as an insert.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            ' The flag is set here explicitly; AddNew leaves this to the base class.
            obj.IsNewObjectFlag = True
            Return CType(obj, IGLCashAccount)

        End Function

		''' <summary>
		''' Typed wrapper that lets callers remove by the interface type; the work is done by the
		''' base Remove.
		''' </summary>
		Public Overloads Sub Remove(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount) Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds the single schema for this collection: the table name, each property's column,
		''' type and rules, and the relationships to other collections. Each property is created,
		''' configured inside a With block and added to the schema before the next one.
		''' </summary>
		Protected Overloads Overrides Sub InitializeSchema()

			' The schema is named after the list interface's full name, which is why
			' _ListInterface must already be set.
			Dim m_Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			m_Schema.Name = Me._ListInterface.FullName
			m_Schema.ItemCaption = "GL Cash Account"
			m_Schema.TableName = "FGL_CASH_ACCOUNT"
			m_Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' create group persistent variables
            Dim s_PropertyAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
            ' One variable is declared per schema property. The prefix letter tracks the
            ' property-info class: s for string, d for date, l for list, c for code, i for long
            ' and b for boolean.
            Dim d_PropertyAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
            Dim l_PropertyApplicationEftInfoList As CALNENIX.API.Core.ListPropertyInfo
            Dim s_PropertyCashAccountReceiptTypeCurrencyCode As CALNENIX.API.Core.StringValuePropertyInfo
            Dim s_PropertyChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
            Dim d_PropertyChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
            Dim c_PropertyCompanyNumber As CALNENIX.API.Core.CodePropertyInfo
            Dim i_PropertyConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
            Dim c_PropertyCurrencyCode As CALNENIX.API.Core.CodePropertyInfo
            Dim c_PropertyDebitAccount As CALNENIX.API.Core.CodePropertyInfo
            Dim l_PropertyDebitAccountInfo As CALNENIX.API.Core.ListPropertyInfo
            Dim b_PropertyDefaultFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
            Dim b_PropertyDefaultForWebFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
            Dim s_PropertyMerchantId As CALNENIX.API.Core.StringValuePropertyInfo
            Dim s_PropertyOrganizationId As CALNENIX.API.Core.StringValuePropertyInfo
            Dim s_PropertyOrganizationUnitId As CALNENIX.API.Core.StringValuePropertyInfo
            Dim c_PropertyReceiptTypeCode As CALNENIX.API.Core.CodePropertyInfo
            Dim l_PropertyReceiptTypeInfo As CALNENIX.API.Core.ListPropertyInfo
            Dim s_PropertyVendor As CALNENIX.API.Core.StringValuePropertyInfo


            ' OrganizationId Property Definition
            s_PropertyOrganizationId = New CALNENIX.API.Core.StringValuePropertyInfo()

            With s_PropertyOrganizationId 
                .Name = "OrganizationId" 
                .ColumnName = "ORG_ID" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization" 
                .Description =  "This value property displays the organization ID. " 
                .IsValueType = True
                .IsRequired = True 
                ' KeyPosition numbers the key columns. Organization (1), unit (2), receipt type
                ' (3) and debit account (4) together identify a row, matching the four filters in
                ' Fill.
                .KeyPosition = 1
                .MaxLength = 8 
                ' Values are held in upper case, so lookups against other uppercase org IDs match
                ' regardless of how the value was typed. MaxLength 8 caps the length.
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "ORG" 
            End With
            m_Schema.Add(s_PropertyOrganizationId)
			
            ' OrganizationUnitId Property Definition
            s_PropertyOrganizationUnitId = New CALNENIX.API.Core.StringValuePropertyInfo()

            With s_PropertyOrganizationUnitId 
                .Name = "OrganizationUnitId" 
                .ColumnName = "ORG_UNIT_ID" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit" 
                .Description =  "This value property displays the Org Unit ID." 
                .IsValueType = True
                .IsRequired = True 
                .KeyPosition = 2
                .MaxLength = 8 
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "ORG" 
            End With
            m_Schema.Add(s_PropertyOrganizationUnitId)
			
            ' DefaultFlag Property Definition
            b_PropertyDefaultFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()

            ' The two flags default to False, so a new record is not the default account for
            ' either channel until it is set. Both use the YES_NO type reference.
            With b_PropertyDefaultFlag 
                .Name = "DefaultFlag" 
                .ColumnName = "DEFAULT_FLAG" 
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Default for Personify" 
                .Description =  "This value property allows for the setting of the Default flag." 
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "YES_NO" 
            End With
            m_Schema.Add(b_PropertyDefaultFlag)
			
            ' DefaultForWebFlag Property Definition
            b_PropertyDefaultForWebFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()

            With b_PropertyDefaultForWebFlag 
                .Name = "DefaultForWebFlag" 
                .ColumnName = "DEFAULT_FOR_WEB_FLAG" 
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Default for Web" 
                .Description =  "This value property allows for the setting of the Default for Web flag." 
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "YES_NO" 
            End With
            m_Schema.Add(b_PropertyDefaultForWebFlag)
			
            ' MerchantId Property Definition
            s_PropertyMerchantId = New CALNENIX.API.Core.StringValuePropertyInfo()

            ' MerchantId is optional: it has no IsRequired, and only its 30-character length limit
            ' applies.
            With s_PropertyMerchantId 
                .Name = "MerchantId" 
                .ColumnName = "MERCHANT_ID" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Merchant ID" 
                .Description =  "This value property displays the Merchant ID." 
                .IsValueType = True
                .MaxLength = 30 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "varchar" 
            End With
            m_Schema.Add(s_PropertyMerchantId)
			
            ' AddedBy Property Definition
            s_PropertyAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo()

            ' AddedBy is required and stored upper case. The matching ChangedBy is not required,
            ' since a record that was never modified has no modifier.
            With s_PropertyAddedBy 
                .Name = "AddedBy" 
                .ColumnName = "ADDOPER" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by" 
                .Description =  "This value property displays the name of the person who created the record." 
                .IsValueType = True
                .IsRequired = True 
                .MaxLength = 20 
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "USER_ID" 
            End With
            m_Schema.Add(s_PropertyAddedBy)
			
            ' AddedOn Property Definition
            d_PropertyAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo()

            ' The audit dates map to the ADDDATE and MODDATE columns and carry no required or
            ' default settings.
            With d_PropertyAddedOn 
                .Name = "AddedOn" 
                .ColumnName = "ADDDATE" 
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on" 
                .Description =  "This value property displays the date the record was created." 
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "datetime" 
            End With
            m_Schema.Add(d_PropertyAddedOn)
			
            ' ChangedBy Property Definition
            s_PropertyChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo()

            With s_PropertyChangedBy 
                .Name = "ChangedBy" 
                .ColumnName = "MODOPER" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by" 
                .Description =  "This value property displays the name of the last person to modify the record." 
                .IsValueType = True
                .MaxLength = 20 
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "USER_ID" 
            End With
            m_Schema.Add(s_PropertyChangedBy)
			
            ' ChangedOn Property Definition
            d_PropertyChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo()

            With d_PropertyChangedOn 
                .Name = "ChangedOn" 
                .ColumnName = "MODDATE" 
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on" 
                .Description =  "This value property displays the date the record was last modified." 
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "datetime" 
            End With
            m_Schema.Add(d_PropertyChangedOn)
			
            ' ConcurrencyId Property Definition
            i_PropertyConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo()

            ' ConcurrencyId is kept as Int64, with a range of 0 to 999999999999. That 12-digit
            ' ceiling fits comfortably inside Int64.
            With i_PropertyConcurrencyId 
                .Name = "ConcurrencyId" 
                .ColumnName = "CONCURRENCY_ID" 
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID" 
                .Description =  "This value property displays the concurrency ID." 
                .IsValueType = True
                .MinValue = 0 
                .MaxValue = 999999999999 
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .TypeRef = "CONCURRENCY_ID" 
            End With
            m_Schema.Add(i_PropertyConcurrencyId)
			
            ' CompanyNumber Property Definition
            c_PropertyCompanyNumber = New CALNENIX.API.Core.CodePropertyInfo()

            ' A code reference rather than a plain value: its Type names the lookup class that
            ' supplies valid codes. The ORG_ID and ORG_UNIT_ID parameters tie that list to this
            ' row's organization and unit columns.
            With c_PropertyCompanyNumber
                .Name = "CompanyNumber"
                .ColumnName = "COMPANY_NUMBER"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeReference
                .Type = GetType(CALNENIX.API.Core.FGLCompanyLookup)
                .Caption = "Company"
                .Description = "Company"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            m_Schema.Add(c_PropertyCompanyNumber)		
			
            ' DebitAccount Property Definition
            c_PropertyDebitAccount = New CALNENIX.API.Core.CodePropertyInfo()

            ' The debit account is validated against an account lookup and forms the fourth key
            ' column.
            With c_PropertyDebitAccount
                .Name = "DebitAccount"
                .ColumnName = "DEBIT_ACCOUNT"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeReference
                .Type = GetType(CALNENIX.API.Core.AccountNumber)
                .Caption = "GL Debit Account"
                .Description = "GL Debit Account"
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                ' The two entries flagged False carry fixed text ("A" and "CASH") instead of a
                ' column name. The two flagged True name this table's DEBIT_ACCOUNT and
                ' COMPANY_NUMBER columns, so the lookup combines constants with this row's values.
                .Parameters.Add(New CodeParameter("account_class_code", "A", False))
                .Parameters.Add(New CodeParameter("account_function_code", "CASH", False))
                .Parameters.Add(New CodeParameter("account", "debit_account", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))
            End With
            m_Schema.Add(c_PropertyDebitAccount)		
			
            ' CurrencyCode Property Definition
            c_PropertyCurrencyCode = New CALNENIX.API.Core.CodePropertyInfo()

            ' CurrencyCode has no parameters and no IsRequired, so its lookup is not scoped to the
            ' organization and the value may be left empty.
            With c_PropertyCurrencyCode
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeReference
                .Type = GetType(CALNENIX.API.Core.AvailableCurrencyCode)
                .Caption = "Currency"
                .Description = "Currency Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(c_PropertyCurrencyCode)		
			
            ' ReceiptTypeCode Property Definition
            c_PropertyReceiptTypeCode = New CALNENIX.API.Core.CodePropertyInfo()

            ' The receipt type is both the third key column and a code reference scoped by the
            ' same organization and unit parameters as CompanyNumber.
            With c_PropertyReceiptTypeCode
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeReference
                .Type = GetType(CALNENIX.API.Core.ReceiptTypeList)
                .Caption = "Receipt Type"
                ' The description is left empty here, unlike most properties; the caption is the
                ' only text shown for this field.
                .Description = ""
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            m_Schema.Add(c_PropertyReceiptTypeCode)		
			
            ' ApplicationEftInfoList Property Definition
            l_PropertyApplicationEftInfoList = New CALNENIX.API.Core.ListPropertyInfo()

            ' A child list linked on all four key columns. With PropogateAll on each pair, this
            ' record's key values are passed down to the children.
            With l_PropertyApplicationEftInfoList 
                .Name = "ApplicationEftInfoList" 
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Application Eft Info List" 
                .Description =  "This list property displays the Application EFT Information list." 
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
                .Relationship.MinOccurs = 0
                ' The bounds here are MinOccurs 0 and MaxOccurs 0, unlike the two lookups below,
                ' which are capped at one.
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("DebitAccount", "DebitAccount", True, ValuePropogationFlags.PropogateAll))
                ' Union is the relationship type here, while the account and receipt type
                ' relationships use Lookup.
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Union
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(l_PropertyApplicationEftInfoList)
			
            ' DebitAccountInfo Property Definition
            l_PropertyDebitAccountInfo = New CALNENIX.API.Core.ListPropertyInfo()

            ' A lookup to at most one account master row. The pairs use PropogateNone, so nothing
            ' is pushed back into the account master from this record.
            With l_PropertyDebitAccountInfo 
                .Name = "DebitAccountInfo" 
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Debit Account Info" 
                .Description =  "This list property displays information about the debit account." 
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateNone))
                ' The local DebitAccount matches the target's Account property, and only
                ' OrganizationId joins alongside it; the organization unit is not part of this
                ' lookup.
                .Relationship.Add(New RelationshipPair("DebitAccount", "Account", True, ValuePropogationFlags.PropogateNone))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Lookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(l_PropertyDebitAccountInfo)
			
            ' ReceiptTypeInfo Property Definition
            l_PropertyReceiptTypeInfo = New CALNENIX.API.Core.ListPropertyInfo()

            ' A lookup to at most one receipt type row, joined on organization, unit and receipt
            ' type code. Unlike DebitAccountInfo, these pairs use PropogateAll.
            With l_PropertyReceiptTypeInfo 
                .Name = "ReceiptTypeInfo" 
                .Type = GetType(CALNENIX.API.AccountingInfo.IARReceiptType)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Receipt Type Info" 
                .Description =  "This list property displays information about the receipt type." 
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Lookup
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(l_PropertyReceiptTypeInfo)
			
            ' CashAccountReceiptTypeCurrencyCode Property Definition
            s_PropertyCashAccountReceiptTypeCurrencyCode = New CALNENIX.API.Core.StringValuePropertyInfo()

            ' This property and Vendor have no ColumnName, unlike the table-backed values above,
            ' and the description calls this one transient.
            With s_PropertyCashAccountReceiptTypeCurrencyCode 
                .Name = "CashAccountReceiptTypeCurrencyCode" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Cash Account ReceiptType Currency Code " 
                .Description =  "This transient property displays the cash account receipt type currency code." 
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(s_PropertyCashAccountReceiptTypeCurrencyCode)
			
            ' Vendor Property Definition
            s_PropertyVendor = New CALNENIX.API.Core.StringValuePropertyInfo()

            ' Vendor is a plain optional string with no length limit or type reference.
            With s_PropertyVendor 
                .Name = "Vendor" 
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Vendor" 
                .Description =  "" 
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite 
            End With
            m_Schema.Add(s_PropertyVendor)
			
            ' The schema is registered only after every property has been added, so anything
            ' reading Schemas sees it complete.
            Schemas.Add(m_Schema)
		End Sub

		''' <summary>
		''' Shared, so binding code can get the item's property descriptors without an instance. It
		''' first looks for a public static PropertyDescriptors on the resolved item class,
		''' including inherited ones through FlattenHierarchy.
		''' </summary>
		Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim Method As System.Reflection.MethodInfo
			Dim ApiType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccount))
			Method = ApiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' If the item class defines no such method, standard reflection-based descriptors for
			' that class are returned instead.
			If Method Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(ApiType)
			Else
				' The target is Nothing because the method is static, and Nothing for the
				' arguments means it is called with no parameters. The Object result converts
				' implicitly to the collection type.
				Return Method.Invoke(Nothing, Nothing)
			End If
		End Function


	End Class

End Namespace
