' Keeps a typed, bindable, serializable collection of product account default records on top of
' BusinessObjectCollection. Each record is keyed by organization, org unit and subsystem and holds
' thirteen GL account codes. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces through App. InitializeSchema then describes the
' FGL_PRODUCT_ACCOUNT_DEFAULT table: its three-part key, its audit and concurrency fields, a
' filtered code list per account, and a link from each account code to a GL account master record.
' The three-argument Fill turns a full key into Filter criteria and hands loading to the
' parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members delegate to the
' base and return the item interface, and the shared PropertyDescriptors gives binding code the
' item type's descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo

    ''' <summary>
    ''' Serializable lets .NET serialization write this collection, and it pairs with the
    ''' SerializationInfo constructor further down that rebuilds it. ListBindable and Bindable are
    ''' component-model attributes that tell designers and binding code the collection may serve as
    ''' a list data source.
    ''' </summary>
    <System.Serializable()>
    <System.ComponentModel.Description("A collection of GLProductAccountDefault objects.")>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Class GLProductAccountDefaults
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults

#Region " Construction "
        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching base constructor. No member
        ''' of this class runs its own code in them, so any setup that follows construction comes
        ''' from the base.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and org unit go only to the base here and are not added to Filter. In
        ''' this class, only the three-argument Fill builds key criteria.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' ParentObject may be any IBusinessObject. This class stores nothing of it and hands both
        ''' values to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Required so the Serializable collection can be deserialized. It passes the serialized
        ''' data to the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' This overrides a base hook, so the base decides when it runs. It sets the type fields
        ''' the rest of the class reads; InitializeSchema, for example, uses _ListInterface for the
        ''' schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only supplies a default. A name passed to the Name/ParentObject constructor is kept.
            If Me.Name.Length = 0 Then Me.Name = "GLProductAccountDefaults"
            ' Tags the collection with the GeneralLedgerInfo value of NamespaceEnum, which matches
            ' the namespace this class is declared in.
            CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo
            ' _ListInterface is the collection's own interface. InitializeSchema uses its FullName
            ' as the schema name, so renaming the interface also renames the schema.
            _ListInterface = GetType(IGLProductAccountDefaults)
            ' The concrete list and item types are looked up from their interfaces. Each interface
            ' field must therefore be assigned before the line that looks it up.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IGLProductAccountDefault)
            ' The item type comes from App's interface-to-type mapping, not from a direct type
            ' reference. The concrete class behind IGLProductAccountDefault can therefore change
            ' without any edit to this collection.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Interface "

        ''' <summary>
        ''' Shadows hides the base Item instead of overriding it. Code that holds this collection as
        ''' a BusinessObjectCollection reaches the base indexer, so it gets neither the range check
        ''' nor the typed result.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IGLProductAccountDefault Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.Item
            Get
                ' An index below 0, or at or above Count, returns Nothing instead of throwing, so
                ' callers must test the result for Nothing. For example, with 3 items, indexes 0
                ' to 2 return entries and index 3 returns Nothing.
                If nIndex >= 0 And _
                   nIndex < Me.Items.Count _
                   Then Return CType(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault) _
                   Else Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Overloads the base Fill with a key-based form. Because the three arguments fill key
        ''' positions 1, 2 and 3 from InitializeSchema, one call targets a single organization, unit
        ''' and subsystem combination rather than a range.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String) Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.Fill
            ' Reset clears criteria left over from an earlier Fill. Without it, the three Add
            ' calls below would be combined with stale organization, unit or subsystem values.
            Filter.Reset()
            ' These filter names are the schema property Names that hold key positions 1, 2 and 3,
            ' so one call selects by the full key. Renaming those properties means changing these
            ' strings as well.
            Filter.Add("OrganizationId", OrganizationId)
            ' The arguments go into Filter exactly as given. This method neither trims nor
            ' uppercases them, even though both organization key properties carry an Uppercase
            ' capitalization rule in the schema.
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Subsystem is filtered by a plain string, while its schema property is typed as
            ' AppSubsystem. The caller supplies the subsystem code as text.
            Filter.Add("Subsystem", Subsystem)
            ' The parameterless Fill loads using the Filter just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Shadows, like Item, AddNew and Remove, so only calls made through this type or its
        ''' interface reach it.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IGLProductAccountDefault) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.Add
            ' The item goes to the base unchanged. No IsNewObjectFlag is set here, unlike in
            ' CreateNew, so the item keeps whatever state it had when passed in.
            MyBase.Add(Item)
            ' Count - 1 is read after the base Add, so it is the last index; adding to a
            ' collection of 3 items returns 3. It equals the new item's index only while the base
            ' appends at the end.
            Add = Me.Count - 1
        End Function

        ''' <summary>
        ''' Delegates entirely to the base AddNew. Whatever the base does about creating, marking
        ''' and attaching the new item happens there; this class adds only the return typed as the
        ''' item interface.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.AddNew
            AddNew = MyBase.AddNew
        End Function

        ''' <summary>
        ''' Overloads rather than shadows, so it sits beside any base CreateNew that has a different
        ''' signature. It builds one item through BaseCreateNew and makes no Add call itself.
        ''' </summary>
        Public Overloads Function CreateNew() As IGLProductAccountDefault Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.CreateNew
            Dim Item As IBusinessObject
            ' BaseCreateNew returns IBusinessObject, which is why Item is declared with that type
            ' and only converted to the item interface when it is returned.
            Item = MyBase.BaseCreateNew()
            ' Set here so the created item is marked as new. AddNew above sets no flag in this
            ' class and leaves that to the base.
            Item.IsNewObjectFlag = True
            ' Item is typed IBusinessObject, so returning it as IGLProductAccountDefault is a
            ' narrowing conversion made at run time. It throws InvalidCastException if the created
            ' object does not implement that interface.
            CreateNew = Item
        End Function

        Public Shadows Sub Remove(ByVal Item As IGLProductAccountDefault) Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults.Remove
            ' Removal works on the item reference passed in. This method checks nothing first and
            ' leaves the handling of an item that is not in the collection to the base.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the one schema for FGL_PRODUCT_ACCOUNT_DEFAULT. It has seven data properties
        ''' (key, audit and concurrency fields), the Subsystem code, thirteen account codes, and one
        ''' master link per account code.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Schema gathers every property below and is registered with Me.Schemas only at the
            ' end. By then it holds 34 properties: 7 data properties, Subsystem, 13 account codes
            ' and 13 links, giving 7 + 1 + 13 + 13 = 34.
            Dim Schema As ISchema
            Dim OrganizationIdProperty As StringValuePropertyInfo

            ' The locals come in pairs for each account: a CodePropertyInfo for the code column
            ' and a ListPropertyInfo for its master link. The local variable names need not match
            ' the Name strings set on them, and only those Name strings are used by the schema,
            ' Fill and the relationship pairs.
            Dim AddedByProperty As StringValuePropertyInfo
            Dim AddedOnProperty As DateValuePropertyInfo
            Dim ArAccountProperty As CodePropertyInfo
            Dim ArAccountInfoProperty As ListPropertyInfo
            Dim CancellationAccountProperty As CodePropertyInfo
            Dim CancellationAccountInfoProperty As ListPropertyInfo
            Dim ChangedByProperty As StringValuePropertyInfo
            Dim ChangedOnProperty As DateValuePropertyInfo
            Dim ConcurrencyIdProperty As LongValuePropertyInfo
            Dim DeferredDiscountAccountProperty As CodePropertyInfo
            Dim DeferredDiscountAccountInfoProperty As ListPropertyInfo
            Dim DeferredShippingAccountProperty As CodePropertyInfo
            Dim DeferredShippingAccountInfoProperty As ListPropertyInfo
            Dim DiscountAccountProperty As CodePropertyInfo
            Dim DiscountAccountInfoProperty As ListPropertyInfo
            Dim FundRaisingAssetAccountProperty As CodePropertyInfo
            ' This local uses the Fnd prefix of the FND_ASSET_ACCOUNT column, while its code
            ' partner is FundRaisingAssetAccountProperty.
            Dim FndAssetAccountInfoProperty As ListPropertyInfo
            Dim InKindExpenseAccountProperty As CodePropertyInfo
            Dim InKindExpenseAccountInfoProperty As ListPropertyInfo
            Dim OrganizationUnitIdProperty As StringValuePropertyInfo
            Dim PPLAccountProperty As CodePropertyInfo
            Dim PplAccountInfoProperty As ListPropertyInfo
            Dim SpaceCreditAccountProperty As CodePropertyInfo
            Dim SpaceCreditAccountInfoProperty As ListPropertyInfo
            Dim SubsystemProperty As CodePropertyInfo
            Dim AgencyDeferredDiscAccountProperty As CodePropertyInfo
            Dim AgencyDiscAccountProperty As CodePropertyInfo
            Dim AgencydeferredDiscAccountInfoProperty As ListPropertyInfo
            Dim AgencyDiscAccountInfoProperty As ListPropertyInfo
            Dim WriteoffAccountProperty As CodePropertyInfo
            Dim WriteoffAcountInfoProperty As ListPropertyInfo
            Dim TradeForServicesAccountProperty As CodePropertyInfo
            Dim TradeForServicesAccountInfoProperty As ListPropertyInfo

            ' A fresh schema object is built on every call. Nothing here checks whether Me.Schemas
            ' already holds a schema for this list before adding one at the end.
            Schema = New Core.Schema()
            ' Reads _ListInterface, so this relies on InitializeClass having set it first.
            Schema.Name = Me._ListInterface.FullName
            ' ItemCaption is the display text for a single row, while Schema.Name identifies the
            ' schema by the list interface.
            Schema.ItemCaption = "GL Product Account Default"
            ' Every ColumnName set below is a column of this table. The link properties set no
            ' ColumnName, because they are resolved through their relationship pairs instead.
            Schema.TableName = "FGL_PRODUCT_ACCOUNT_DEFAULT"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            OrganizationIdProperty = New StringValuePropertyInfo()
            With OrganizationIdProperty
                ' Name is the string that Fill's filter and the relationship pairs refer to, and
                ' ColumnName is the database column it maps to. The two can differ, as the audit
                ' fields below show.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and Subsystem form
                ' the row key. That gives one default set per organization, unit and subsystem.
                .KeyPosition = 1
                ' Both organization key parts share the 8-character limit and uppercase rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' TypeRef ORG is shared with OrganizationUnitId below, so both organization key
                ' parts are described by the same reference type as well as the same length and
                ' case rules.
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdProperty)
            OrganizationUnitIdProperty = New StringValuePropertyInfo()
            With OrganizationUnitIdProperty
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' This is the second key part. Together with positions 1 and 3, it gives the
                ' three-part key that Fill selects by.
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.InterfaceOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdProperty)
            AddedByProperty = New StringValuePropertyInfo()
            With AddedByProperty
                .Name = "AddedBy"
                ' The audit column names differ from their property names: AddedBy maps to
                ' ADDOPER, ChangedBy to MODOPER, AddedOn to ADDDATE and ChangedOn to MODDATE.
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required, but ChangedBy below is not, so a row that was never
                ' modified may have no ChangedBy value.
                .IsRequired = True
                ' Both user fields, AddedBy and ChangedBy, allow up to 20 characters, are
                ' uppercased and reference USER_ID.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.InterfaceOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByProperty)
            AddedOnProperty = New DateValuePropertyInfo()
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                ' AddedOn and ChangedOn set no IsRequired, MaxLength or value range; only their
                ' type and TypeRef describe them.
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' Both date fields use the lowercase string datetime as TypeRef. A new date
                ' property should use the same spelling to match them.
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnProperty)
            ChangedByProperty = New StringValuePropertyInfo()
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.InterfaceOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByProperty)
            ChangedOnProperty = New DateValuePropertyInfo()
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.InterfaceOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnProperty)
            ' LongValuePropertyInfo with Int64 is needed for the twelve-digit maximum below.
            ' 999,999,999,999 is far above 2,147,483,647, the largest 32-bit Integer, so an
            ' Integer property could not hold the full range.
            ConcurrencyIdProperty = New LongValuePropertyInfo()
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' With MinValue 0, any negative concurrency value falls outside the allowed range.
                .MinValue = 0
                ' The range is 0 to 999,999,999,999 (twelve nines), which fits within Int64.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.InterfaceOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdProperty)
            ' Subsystem is a code property rather than a string value property, so it sets no
            ' MaxLength or Capitalization of its own. Its type is AppSubsystem instead of String.
            SubsystemProperty = New CodePropertyInfo()
            With SubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                ' Every code property in this schema sets PropertyType to Code while keeping
                ' IsValueType True. The links further down use IsValueType False.
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AppSubsystem)
                .Caption = "Subsystem"
                .Description = "Subsystem"
                ' KeyPosition 3 completes the row key. Fill names these three properties by their
                ' Name strings, so reordering or renaming key parts means changing both places
                ' together.
                .KeyPosition = 3
                .IsRequired = True
                ' Subsystem is the third key part and cannot be changed on update once the row
                ' exists.
                .IsReadOnly.OnUpdate = True
                ' Only Subsystem sets IsReadOnly.OnUpdate in this schema. The two organization key
                ' parts carry no such setting.
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' The subsystem code list is filtered by Product_Flag "Y".
                .Parameters.Add(New CodeParameter("Product_Flag", "Y", False))
            End With
            Schema.Add(SubsystemProperty)
            ' The thirteen account code properties that start here are all typed AccountNumber and
            ' built to the same pattern. They differ only in Name, ColumnName, captions and the
            ' CodeParameters that narrow each account's code list.
            CancellationAccountProperty = New CodePropertyInfo()
            With CancellationAccountProperty
                .Name = "CancellationAccount"
                .ColumnName = "CANCELLATION_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Cancellation Account"
                .Description = "Cancellation Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' account_class_code holds a comma-separated list of allowed class codes, and each
                ' account has its own list, so check the list when copying a block. The "account"
                ' parameter repeats this property's own column name.
                .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
                ' In every CodeParameter in this schema, the account parameter passes True as its
                ' third argument and each filter parameter passes False. A new account property
                ' should follow the same pattern.
                .Parameters.Add(New CodeParameter("account", "CANCELLATION_ACCOUNT", True))
            End With
            Schema.Add(CancellationAccountProperty)
            DeferredDiscountAccountProperty = New CodePropertyInfo()
            With DeferredDiscountAccountProperty
                .Name = "DeferredDiscountAccount"
                .ColumnName = "DEFERRED_DISCOUNT_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Deferred Discount Account"
                .Description = "Deferred Discount Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' DeferredDiscountAccount has the widest class list, with four codes. That is one
                ' more than the X,L,R list shared by SpaceCredit, AgencyDeferredDisc and
                ' TradeForServices.
                .Parameters.Add(New CodeParameter("account_class_code", "X,L,R,A", False))
                .Parameters.Add(New CodeParameter("account", "DEFERRED_DISCOUNT_ACCOUNT", True))
            End With
            Schema.Add(DeferredDiscountAccountProperty)
            DeferredShippingAccountProperty = New CodePropertyInfo
            With DeferredShippingAccountProperty
                .Name = "DeferredShippingAccount"
                .ColumnName = "DEFERRED_SHIPPING_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Deferred Shipping Account"
                .Description = "Deferred Shipping Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' DeferredShippingAccount has no account_class_code parameter, so its code list is
                ' not limited by class. PPLAccount below is the same.
                .Parameters.Add(New CodeParameter("account", "DEFERRED_SHIPPING_ACCOUNT", True))
            End With
            Schema.Add(DeferredShippingAccountProperty)
            DiscountAccountProperty = New CodePropertyInfo
            With DiscountAccountProperty
                .Name = "DiscountAccount"
                .ColumnName = "DISCOUNT_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Discount Account"
                .Description = "Discount Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' DiscountAccount uses the same two-code list, X,R, as Cancellation,
                ' InKindExpense, AgencyDisc and Writeoff, for five accounts in all.
                .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
                .Parameters.Add(New CodeParameter("account", "DISCOUNT_ACCOUNT", True))
            End With
            Schema.Add(DiscountAccountProperty)
            FundRaisingAssetAccountProperty = New CodePropertyInfo()
            With FundRaisingAssetAccountProperty
                .Name = "FundRaisingAssetAccount"
                .ColumnName = "FND_ASSET_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Fundraising Asset Account"
                .Description = "Fundraising Asset Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' FundRaisingAssetAccount and ARAccount are the only accounts whose class list is
                ' the single code A. ARAccount also adds a function code filter.
                .Parameters.Add(New CodeParameter("account_class_code", "A", False))
                .Parameters.Add(New CodeParameter("account", "FND_ASSET_ACCOUNT", True))
            End With
            Schema.Add(FundRaisingAssetAccountProperty)
            InKindExpenseAccountProperty = New CodePropertyInfo()
            With InKindExpenseAccountProperty
                .Name = "InKindExpenseAccount"
                .ColumnName = "IN_KIND_EXPENSE_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "In Kind Expense Account"
                .Description = "In Kind Expense Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
                .Parameters.Add(New CodeParameter("account", "IN_KIND_EXPENSE_ACCOUNT", True))
            End With
            Schema.Add(InKindExpenseAccountProperty)
            SpaceCreditAccountProperty = New CodePropertyInfo()
            With SpaceCreditAccountProperty
                .Name = "SpaceCreditAccount"
                .ColumnName = "SPACE_CREDIT_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Space Credit Account"
                .Description = "Space Credit Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                ' SpaceCredit, AgencyDeferredDisc and TradeForServices all use this three-code
                ' list.
                .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
                .Parameters.Add(New CodeParameter("account", "SPACE_CREDIT_ACCOUNT", True))
            End With
            Schema.Add(SpaceCreditAccountProperty)
            AgencyDeferredDiscAccountProperty = New CodePropertyInfo()
            With AgencyDeferredDiscAccountProperty
                .Name = "AgencyDeferredDiscAccount"
                .ColumnName = "AGENCY_DEFERRED_DISC_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Agency Deferred Discount Account"
                .Description = "Agency Deferred Discount Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
                .Parameters.Add(New CodeParameter("account", "AGENCY_DEFERRED_DISC_ACCOUNT", True))
            End With
            Schema.Add(AgencyDeferredDiscAccountProperty)
            AgencyDiscAccountProperty = New CodePropertyInfo()
            With AgencyDiscAccountProperty
                .Name = "AgencyDiscAccount"
                .ColumnName = "AGENCY_DISC_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Agency Discount Account"
                .Description = "Agency Discount Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
                .Parameters.Add(New CodeParameter("account", "AGENCY_DISC_ACCOUNT", True))
            End With
            Schema.Add(AgencyDiscAccountProperty)
            ArAccountProperty = New CodePropertyInfo()
            With ArAccountProperty
                ' The Name is ARAccount with an uppercase AR, and the AR link's relationship pair
                ' further down refers to it with exactly this casing.
                .Name = "ARAccount"
                .ColumnName = "AR_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "AR Account"
                .Description = "AR Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "A", False))
                ' The AR account carries two filters, a class and a function code. Every other
                ' account has at most the class filter.
                .Parameters.Add(New CodeParameter("account_function_code", "AR", False))
                ' For AR, the account parameter comes after both filters. For the other accounts,
                ' it follows a single class filter or stands alone.
                .Parameters.Add(New CodeParameter("account", "AR_ACCOUNT", True))
            End With
            Schema.Add(ArAccountProperty)
            PPLAccountProperty = New CodePropertyInfo()
            With PPLAccountProperty
                .Name = "PPLAccount"
                .ColumnName = "PPL_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                ' The caption and description read Prepayment, while Name and ColumnName use PPL.
                ' A search for this account needs both terms.
                .Caption = "Prepayment Account"
                .Description = "Prepayment Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account", "PPL_ACCOUNT", True))
            End With
            Schema.Add(PPLAccountProperty)
            WriteoffAccountProperty = New CodePropertyInfo()
            With WriteoffAccountProperty
                .Name = "WriteoffAccount"
                .ColumnName = "WRITEOFF_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Write-off Account"
                .Description = "Write-off Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
                ' The account value here is the lowercase writeoff_account, while ColumnName is
                ' the uppercase WRITEOFF_ACCOUNT. Most accounts above pass the uppercase form.
                .Parameters.Add(New CodeParameter("account", "writeoff_account", True))
            End With
            Schema.Add(WriteoffAccountProperty)
            TradeForServicesAccountProperty = New CodePropertyInfo()
            With TradeForServicesAccountProperty
                .Name = "TradeForServicesAccount"
                .ColumnName = "TRADE_FOR_SERVICES_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(Core.AccountNumber)
                .Caption = "Trade for Services Account"
                .Description = "Trade for Services Account"
                .AccessModifier = AccessModifiers.InterfaceOnly
                .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
                ' Like Writeoff, this passes the lowercase trade_for_services_account against an
                ' uppercase ColumnName.
                .Parameters.Add(New CodeParameter("account", "trade_for_services_account", True))
            End With
            ' After this Add, all 13 code properties are in the schema. The links below are added
            ' in a different order, starting with AR, so the order of properties in the schema
            ' does not pair codes with links.
            Schema.Add(TradeForServicesAccountProperty)
            ' From here on, each of the thirteen account columns gets a ReferenceTo link to its GL
            ' account master record, all built to the same pattern. Adding an account means adding
            ' both a code property and a matching link.
            ArAccountInfoProperty = New ListPropertyInfo()
            With ArAccountInfoProperty
                ' The link Name ArAccountInfo and the pair source ARAccount are separate strings.
                ' Only the pair source has to match a code property Name.
                .Name = "ArAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                ' Every link uses PropertyType Parent with RelationshipType ReferenceTo, pointing
                ' from this row to one record in the IGLAccountMasters collection.
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "ArAccountInfo"
                .Description = "This list property displays information about the AR account."
                .IsValueType = False
                ' The target is named by the collection interface IGLAccountMasters, while Type
                ' above is the single-record interface IGLAccountMaster.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 lets an account column be blank or unmatched and still be valid
                ' under the schema. MaxOccurs 1 links at most one master record per account.
                .Relationship.MaxOccurs = 1
                ' The first pair ties this row's OrganizationId to the master's OrganizationId.
                ' Every pair in this schema passes True and ValuePropogationFlags.None as its last
                ' two arguments.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                ' Each account link matches on two pairs: OrganizationId and the account code. The
                ' org unit is not part of the match, so two units of one organization that use the
                ' same account number are linked to the same master record.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ARAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(ArAccountInfoProperty)
            PplAccountInfoProperty = New ListPropertyInfo()
            With PplAccountInfoProperty
                ' The source pair below uses PPLAccount in uppercase to match the code property
                ' Name exactly, even though this link Name writes Ppl.
                .Name = "PplAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "PplAccountInfo"
                .Description = "This list property displays information about the PPL account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PPLAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(PplAccountInfoProperty)
            WriteoffAcountInfoProperty = New ListPropertyInfo()
            With WriteoffAcountInfoProperty
                ' The link Name is WriteoffAcountInfo exactly as spelled here. Code that reads
                ' this link by name must use this same string.
                .Name = "WriteoffAcountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "WriteoffAcountInfo"
                .Description = "This list property displays information about the write-off acount."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                ' The source is WriteoffAccount, the code property Name. It is not the lowercase
                ' writeoff_account value used in that property's CodeParameter.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("WriteoffAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(WriteoffAcountInfoProperty)
            CancellationAccountInfoProperty = New ListPropertyInfo()
            With CancellationAccountInfoProperty
                .Name = "CancellationAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "CancellationAccountInfo"
                .Description = "This list property displays information about the cancellation account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CancellationAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(CancellationAccountInfoProperty)
            DiscountAccountInfoProperty = New ListPropertyInfo()
            With DiscountAccountInfoProperty
                .Name = "DiscountAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "DiscountAccountInfo"
                .Description = "This list property displays information about the discount account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("DiscountAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(DiscountAccountInfoProperty)
            DeferredDiscountAccountInfoProperty = New ListPropertyInfo()
            With DeferredDiscountAccountInfoProperty
                .Name = "DeferredDiscountAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "DeferredDiscountAccountInfo"
                .Description = "This list property displays information about the deferred discount account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("DeferredDiscountAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(DeferredDiscountAccountInfoProperty)
            AgencyDiscAccountInfoProperty = New ListPropertyInfo()
            With AgencyDiscAccountInfoProperty
                .Name = "AgencyDiscAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "AgencyDiscAccountInfo"
                .Description = "This list property displays information about the agency discount account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AgencyDiscAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(AgencyDiscAccountInfoProperty)
            AgencydeferredDiscAccountInfoProperty = New ListPropertyInfo()
            With AgencydeferredDiscAccountInfoProperty
                ' This link Name begins Agencydeferred with a lowercase d, while its pair source
                ' uses AgencyDeferredDiscAccount to match the code property.
                .Name = "AgencydeferredDiscAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "AgencydeferredDiscAccountInfo"
                .Description = "This list property displays information about the agency deferred discount account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AgencyDeferredDiscAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(AgencydeferredDiscAccountInfoProperty)
            DeferredShippingAccountInfoProperty = New ListPropertyInfo()
            With DeferredShippingAccountInfoProperty
                .Name = "DeferredShippingAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "DeferredShippingAccountInfo"
                .Description = "This list property displays information about the deferred shipping account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("DeferredShippingAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(DeferredShippingAccountInfoProperty)
            TradeForServicesAccountInfoProperty = New ListPropertyInfo()
            With TradeForServicesAccountInfoProperty
                .Name = "TradeForServicesAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "TradeForServicesAccountInfo"
                .Description = "This list property displays information about the trade for services account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TradeForServicesAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(TradeForServicesAccountInfoProperty)
            SpaceCreditAccountInfoProperty = New ListPropertyInfo()
            With SpaceCreditAccountInfoProperty
                .Name = "SpaceCreditAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "SpaceCreditAccountInfo"
                .Description = "This list property displays information about the space credit account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SpaceCreditAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(SpaceCreditAccountInfoProperty)
            FndAssetAccountInfoProperty = New ListPropertyInfo()
            With FndAssetAccountInfoProperty
                .Name = "FndAssetAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "FndAssetAccountInfo"
                .Description = "This list property displays information about the FndAsset account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                ' The pair names its source by the item property Name "FundRaisingAssetAccount",
                ' not by this link's Fnd prefix or the FND_ASSET_ACCOUNT column. Every pair's
                ' first string must match the Name set on a code property above exactly, so
                ' renaming an account property means changing its link pair too.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingAssetAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(FndAssetAccountInfoProperty)
            InKindExpenseAccountInfoProperty = New ListPropertyInfo()
            With InKindExpenseAccountInfoProperty
                .Name = "InKindExpenseAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.Parent
                .Caption = "InKindExpenseAccountInfo"
                .Description = "This value property displays information about the InKindExpense account."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                ' This is the last of the 13 links. Each account code property above has exactly
                ' one link here, so both groups number 13.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("InKindExpenseAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceTo
                .AccessModifier = AccessModifiers.InterfaceOnly
            End With
            Schema.Add(InKindExpenseAccountInfoProperty)
            ' Registers the finished schema once every property has been added.
            Me.Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Gives data-binding callers the item type's property descriptors without them needing to
        ''' know the concrete type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' DescriptorMethod stays Nothing when GetMethod finds no match. If more than one
            ' public static PropertyDescriptors overload is found, GetMethod throws
            ' AmbiguousMatchException instead, so adding a second such overload on the item type
            ' breaks this lookup.
            Dim DescriptorMethod As System.Reflection.MethodInfo
            ' Shared, so callers can get descriptors without creating a collection. That also
            ' means it cannot read _ItemType and resolves the item type through App again, using
            ' the same interface as InitializeClass.
            Dim ApiType As System.Type = App.GetAPITypeForInterface(GetType(IGLProductAccountDefault))
            ' Static with FlattenHierarchy also finds a public static PropertyDescriptors declared
            ' on a base class of the item type. Without FlattenHierarchy, only static methods
            ' declared on the type itself are searched.
            DescriptorMethod = ApiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type exposes no such method, the descriptors come from ordinary type
            ' reflection instead.
            If DescriptorMethod Is Nothing Then
                ' GetProperties on a type reflects that type's properties. The result follows the
                ' concrete item class's public properties, not the schema built in
                ' InitializeSchema.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ApiType)
            End If
            ' Invoke with no target and no arguments needs the method found to be static and
            ' parameterless. A PropertyDescriptors that takes parameters makes Invoke throw
            ' TargetParameterCountException.
            Return CType(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
