' Defines a typed collection of product account records and the schema that maps each account
' property to a column of the PRODUCT_ACCOUNT table, along with its captions, validation limits,
' code lookups and child lists. The constructors hand their arguments straight to
' BusinessObjectCollection. InitializeClass binds the list and item interfaces to concrete types,
' and InitializeSchema reads the list interface that InitializeClass stores, so InitializeClass
' must run first. Loading goes through Fill, which rebuilds the shared Filter from a product ID
' and an effective begin date before the base Fill runs. The other public members wrap base
' collection calls and cast their results to IProductAccount, and the shared PropertyDescriptors
' function uses reflection to find the concrete item type for data binding.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

''' <summary>
''' The attributes mark the collection as serializable and as a bindable list for designers and data
''' binding. The typed members below narrow the untyped base collection to IProductAccount items.
''' </summary>
<Serializable(),
    ListBindable(True),
    Description("A collection of ProductAccount objects."),
    Bindable(True)>
Public Class ProductAccounts
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductAccounts

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Scopes the collection to an organisation and an organisational unit by passing both IDs to
    ''' the base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named child of another business object. InitializeClass keeps
    ''' the given Name when it is non-empty and replaces it only when it is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern: the base restores all state from
    ''' the SerializationInfo, so any field later added to this class would also need to be read
    ''' back here.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity of the collection: a default Name, the namespace enum value, and an
    ''' interface and concrete type for both the list and its items. Both concrete types come from
    ''' App.GetAPITypeForInterface, so they are whatever that lookup maps each interface to, not
    ''' necessarily the types in this file.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name supplied through the Name/ParentObject
        ' constructor survives initialisation.
        If Name.Length = 0 Then
            Name = "ProductAccounts"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
        Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IProductAccounts)
        ' The list type is resolved from the interface rather than written in directly, so
        ' _ListType can differ from ProductAccounts itself.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductAccount)
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed default indexer. An index outside the list returns Nothing instead of calling the base
    ''' indexer: with 3 items, indexes 0 to 2 return the cast item, while -1 or 3 return Nothing.
    ''' Callers must therefore check the result for Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductAccount Implements CALNENIX.API.ProductInfo.IProductAccounts.Item
        Get
            ' And evaluates both comparisons even when the first is False; neither has side
            ' effects, so the result is the same as with AndAlso.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast does not convert: an element that does not implement IProductAccount
                ' causes an InvalidCastException here.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductAccount)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the accounts for one product at one effective begin date. ProductId and
    ''' EffectiveBeginDate are the two key properties (KeyPosition 1 and 2) declared in
    ''' InitializeSchema, so this filter names the complete key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ProductId As Long, EffectiveBeginDate As DateTime) _
            Implements CALNENIX.API.ProductInfo.IProductAccounts.Fill
        ' Reset clears any criteria left in the shared Filter by an earlier call, so that only the
        ' two conditions added below can apply to this load.
        Filter.Reset()
        ' Filter values are strings; CStr gives the plain decimal form, for example 12345 becomes
        ' "12345".
        Filter.Add("ProductId", CStr(ProductId))
        ' CStr formats a DateTime using the current culture's short date and long time, and omits
        ' the time when it is exactly midnight. Whatever reads the filter has to accept that
        ' culture-dependent text.
        Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
        ' Runs the parameterless base Fill, which is left to use the Filter just built.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base Add and returns Count - 1 as the new item's index, so adding to a
    ''' collection of 4 items returns 4. This equals the item's real position only while the base
    ''' Add appends to the end.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductAccount) As Integer Implements CALNENIX.API.ProductInfo.IProductAccounts.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Lets the base AddNew create the item and casts it to IProductAccount; an element of another
    ''' type fails in the DirectCast.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductAccount Implements CALNENIX.API.ProductInfo.IProductAccounts.AddNew
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductAccount)
    End Function

    ''' <summary>
    ''' Unlike AddNew, builds the object through BaseCreateNew and sets IsNewObjectFlag to True on
    ''' the IBusinessObject view before returning it cast to IProductAccount. Nothing in this method
    ''' adds the object to the collection.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductAccount Implements CALNENIX.API.ProductInfo.IProductAccounts.CreateNew
        Dim obj As IBusinessObject = MyBase.BaseCreateNew
        obj.IsNewObjectFlag = True
        Return DirectCast(obj, CALNENIX.API.ProductInfo.IProductAccount)
    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item unchanged to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductAccount) Implements CALNENIX.API.ProductInfo.IProductAccounts.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' At this level the method always throws NotImplementedException. Because it is Overridable,
    ''' callers reaching it through IProductAccounts get a result only when a derived class
    ''' overrides it.
    ''' </summary>
    Public Overridable Function GetProductAccountForDate(ReferenceDate As DateTime) As CALNENIX.API.ProductInfo.IProductAccount _
    Implements CALNENIX.API.ProductInfo.IProductAccounts.GetProductAccountForDate
        Throw New NotImplementedException(" GetProductAccountForDate is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Builds the single Schema that describes a product account and registers it in Schemas. Each
    ''' property info carries a property name, a table column, a .NET type, a caption, a
    ''' description, and rules such as IsRequired, value ranges, MaxLength, KeyPosition and
    ''' read-only flags. Code properties add lookup parameters, and list properties add
    ''' relationships to child collections.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim theSchema As ISchema = New Schema()

        ' The schema name is taken from _ListInterface, which InitializeClass sets. If this runs
        ' before InitializeClass, FullName is read from Nothing and fails.
        theSchema.Name = Me._ListInterface.FullName
        theSchema.ItemCaption = "Product Account"

        ' Every property below that has a ColumnName maps to a column of this one table.
        theSchema.TableName = "PRODUCT_ACCOUNT"
        theSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' ProductId is the first part of the composite key (KeyPosition 1) and is required. Its
        ' range of 0 to 999999999999 allows twelve digits, which exceeds Integer, so both bounds
        ' are cast to Long.
        Dim productIdInfo As New LongValuePropertyInfo()
        With productIdInfo
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = CType(0, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        theSchema.Add(productIdInfo)

        ' Taxable flag stored as a YES_NO type reference.
        Dim taxableFlagInfo As New BooleanValuePropertyInfo()
        With taxableFlagInfo
            .Name = "TaxableFlag"
            .ColumnName = "TAXABLE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Taxable"
            .Description = "This value property allows for the setting of the Taxable flag."
            .IsValueType = True
            ' CType(0, Boolean) is False, so a new account starts as not taxable.
            .DefaultValue = CType(0, Boolean)
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        theSchema.Add(taxableFlagInfo)

        ' RevenuePeriods is an optional signed count limited to -999 through 999. Unlike
        ' PayPriority, it is not required and has no default.
        Dim revenuePeriodsInfo As New IntegerValuePropertyInfo()
        With revenuePeriodsInfo
            .Name = "RevenuePeriods"
            .ColumnName = "REVENUE_PERIODS"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Revenue Periods"
            .Description = "This value property displays the revenue periods."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        theSchema.Add(revenuePeriodsInfo)

        ' Optional date with no default value and no read-only rule.
        Dim revenueRecogDateInfo As New DateValuePropertyInfo()
        With revenueRecogDateInfo
            .Name = "RevenueRecogDate"
            .ColumnName = "REVENUE_RECOG_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Recognition Date"
            .Description = "This value property displays the revenue recognition date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        theSchema.Add(revenueRecogDateInfo)

        ' PayPriority is required but defaults to 0, so a new account passes the required check
        ' without input. Allowed values run from -99 to 99.
        Dim payPriorityInfo As New IntegerValuePropertyInfo()
        With payPriorityInfo
            .Name = "PayPriority"
            .ColumnName = "PAY_PRIORITY"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Pay Priority"
            .Description = "This value property displays the pay priority."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = CType(0, Integer)
            .MinValue = -99
            .MaxValue = 99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        theSchema.Add(payPriorityInfo)

        ' AddedBy maps to the audit column ADDOPER. It is required, holds at most 20 characters
        ' and is capitalised to upper case, so a value typed as "user1" is held as "USER1".
        Dim addedByInfo As New StringValuePropertyInfo()
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        theSchema.Add(addedByInfo)

        ' AddedOn is not marked required, unlike AddedBy.
        Dim addedOnInfo As New DateValuePropertyInfo()
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        theSchema.Add(addedOnInfo)

        ' ChangedBy has the same length and upper-case rules as AddedBy, but IsRequired is not
        ' set.
        Dim changedByInfo As New StringValuePropertyInfo()
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        theSchema.Add(changedByInfo)

        ' ChangedOn pairs with ChangedBy and, like AddedOn, has no required or read-only rule.
        Dim changedOnInfo As New DateValuePropertyInfo()
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        theSchema.Add(changedOnInfo)

        ' ConcurrencyId uses the same twelve-digit Long range as ProductId, but it has no
        ' KeyPosition and is not required.
        Dim concurrencyIdInfo As New LongValuePropertyInfo()
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = CType(0, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        theSchema.Add(concurrencyIdInfo)

        ' The AR company number is limited to 5 characters and is not part of the key, unlike the
        ' AR account it accompanies.
        Dim arAccountCompanyNumberInfo As New StringValuePropertyInfo()
        With arAccountCompanyNumberInfo
            .Name = "ARAccountCompanyNumber"
            .ColumnName = "AR_ACCOUNT_COMPANY_NUMBER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "AR Company"
            .Description = "This value property displays the AR account's company number."
            .IsValueType = True
            .MaxLength = 5
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMPANY_NUMBER"
        End With
        theSchema.Add(arAccountCompanyNumberInfo)

        ' EffectiveBeginDate is the second key part (KeyPosition 2) and is required. It can be set
        ' on insert but is read-only on update, so the begin date of a stored account cannot be
        ' changed through this object. The Orders relationship below also matches on this value.
        Dim effectiveBeginDateInfo As New DateValuePropertyInfo()
        With effectiveBeginDateInfo
            .Name = "EffectiveBeginDate"
            .ColumnName = "EFFECTIVE_BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Begin Date"
            .Description = "This value property displays the effective begin date."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        theSchema.Add(effectiveBeginDateInfo)

        ' EffectiveEndDate is read-only on both insert and update, so it is only ever loaded and
        ' never written from this object. Both effective dates are offered for advanced search.
        Dim effectiveEndDateInfo As New DateValuePropertyInfo()
        With effectiveEndDateInfo
            .Name = "EffectiveEndDate"
            .ColumnName = "EFFECTIVE_END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "End Date"
            .Description = "This value property displays the effective end date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        theSchema.Add(effectiveEndDateInfo)

        ' Unlike TaxableFlag, ForceVatFlag has no DefaultValue.
        Dim forceVatFlagInfo As New BooleanValuePropertyInfo()
        With forceVatFlagInfo
            .Name = "ForceVatFlag"
            .ColumnName = "FORCE_VAT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Charge VAT to All Customers"
            .Description = "This value property allows for the setting of the Force VAT flag."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        theSchema.Add(forceVatFlagInfo)

        ' Code properties hold an AppCode chosen through lookup parameters. Here Subsystem ORD and
        ' Type TAX_CATEGORY select the list of allowed codes.
        Dim taxCategoryCodeInfo As New CodePropertyInfo()
        With taxCategoryCodeInfo
            .Name = "TaxCategoryCode"
            .ColumnName = "TAX_CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Tax Category"
            .Description = "This code property displays the Tax Category code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "TAX_CATEGORY", False))
        End With
        theSchema.Add(taxCategoryCodeInfo)

        ' Uses the same lookup as TaxCategoryCode, with the Type set to VAT_CATEGORY.
        Dim vatCategoryCodeInfo As New CodePropertyInfo()
        With vatCategoryCodeInfo
            .Name = "VATCategoryCode"
            .ColumnName = "VAT_CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "VAT Category"
            .Description = "This code property displays the VAT Category code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "VAT_CATEGORY", False))
        End With
        theSchema.Add(vatCategoryCodeInfo)

        ' RevenueRecogMethodCode is the only required code property. Its Subsystem parameter
        ' carries the text "Subsystem" rather than a fixed value such as ORD; the schema also
        ' declares a transient property named Subsystem.
        Dim revenueRecogMethodCodeInfo As New CodePropertyInfo()
        With revenueRecogMethodCodeInfo
            .Name = "RevenueRecogMethodCode"
            .ColumnName = "REVENUE_RECOG_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Recognition Method"
            .Description = "This code property displays the Revenue Recognition Method code."
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", False))
            .Parameters.Add(New CodeParameter("Type", "REVENUE_RECOG_METHOD", False))
        End With
        theSchema.Add(revenueRecogMethodCodeInfo)

        ' Account properties use the AccountNumber type. Here account_class_code is A and
        ' account_function_code is AR. The third parameter's value, ar_account, is this column's
        ' name in lower case and is the only parameter flagged True.
        Dim arAccountInfo As New CodePropertyInfo()
        With arAccountInfo
            .Name = "ARAccount"
            .ColumnName = "AR_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "AR Account"
            .Description = "This code property displays the AR Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "A", False))
            .Parameters.Add(New CodeParameter("account_function_code", "AR", False))
            .Parameters.Add(New CodeParameter("account", "ar_account", True))
        End With
        theSchema.Add(arAccountInfo)

        ' The remaining account properties pass only account_class_code, given as a
        ' comma-separated list such as R,X,L. They also pass a True-flagged account parameter that
        ' repeats their own column name.
        Dim agencyDeferredDiscAccountInfo As New CodePropertyInfo()
        With agencyDeferredDiscAccountInfo
            .Name = "AgencyDeferredDiscAccount"
            .ColumnName = "AGENCY_DEFERRED_DISC_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Agency Deferred Discount Account"
            .Description = "This code property displays the Agency Deferred Discount Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "R,X,L", False))
            .Parameters.Add(New CodeParameter("account", "agency_deferred_disc_account", True))
        End With
        theSchema.Add(agencyDeferredDiscAccountInfo)

        Dim agencyDiscAccountInfo As New CodePropertyInfo()
        With agencyDiscAccountInfo
            .Name = "AgencyDiscAccount"
            .ColumnName = "AGENCY_DISC_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Agency Discount Account"
            .Description = "This code property displays the Agency Discount Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
            .Parameters.Add(New CodeParameter("account", "agency_disc_account", True))
        End With
        theSchema.Add(agencyDiscAccountInfo)

        Dim cancellationAccountInfo As New CodePropertyInfo()
        With cancellationAccountInfo
            .Name = "CancellationAccount"
            .ColumnName = "CANCELLATION_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Cancellation Account"
            .Description = "This code property displays the Cancellation Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
            .Parameters.Add(New CodeParameter("account", "cancellation_account", True))
        End With
        theSchema.Add(cancellationAccountInfo)

        Dim deferredDiscountAccountInfo As New CodePropertyInfo()
        With deferredDiscountAccountInfo
            .Name = "DeferredDiscountAccount"
            .ColumnName = "DEFERRED_DISCOUNT_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Deferred Discount Account"
            .Description = "This code property displays the Deferred Discount Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,L,R,A", False))
            .Parameters.Add(New CodeParameter("account", "deferred_discount_account", True))
        End With
        theSchema.Add(deferredDiscountAccountInfo)

        Dim deferredShippingAccountInfo As New CodePropertyInfo()
        With deferredShippingAccountInfo
            .Name = "DeferredShippingAccount"
            .ColumnName = "DEFERRED_SHIPPING_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Deferred Shipping Account"
            .Description = "This code property displays the Deferred Shipping Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
            .Parameters.Add(New CodeParameter("account", "deferred_shipping_account", True))
        End With
        theSchema.Add(deferredShippingAccountInfo)

        Dim discountAccountInfo As New CodePropertyInfo()
        With discountAccountInfo
            .Name = "DiscountAccount"
            .ColumnName = "DISCOUNT_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Discount Account"
            .Description = "This code property displays the Discount Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
            .Parameters.Add(New CodeParameter("account", "discount_account", True))
        End With
        theSchema.Add(discountAccountInfo)

        Dim pplAccountInfo As New CodePropertyInfo()
        With pplAccountInfo
            .Name = "PplAccount"
            .ColumnName = "PPL_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "PPL Account"
            .Description = "This code property displays the Prepaid Liability Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "L", False))
            .Parameters.Add(New CodeParameter("account", "ppl_account", True))
        End With
        theSchema.Add(pplAccountInfo)

        Dim spaceCreditAccountInfo As New CodePropertyInfo()
        With spaceCreditAccountInfo
            .Name = "SpaceCreditAccount"
            .ColumnName = "SPACE_CREDIT_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Space Credit Account"
            .Description = "This code property displays the Space Credit Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
            .Parameters.Add(New CodeParameter("account", "space_credit_account", True))
        End With
        theSchema.Add(spaceCreditAccountInfo)

        Dim tradeForServicesAccountInfo As New CodePropertyInfo()
        With tradeForServicesAccountInfo
            .Name = "TradeForServicesAccount"
            .ColumnName = "TRADE_FOR_SERVICES_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Fundraising Asset Account"
            .Description = "This code property displays the Fundraising Asset Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,L,R", False))
            .Parameters.Add(New CodeParameter("account", "trade_for_services_account", True))
        End With
        theSchema.Add(tradeForServicesAccountInfo)

        Dim writeOffAccountInfo As New CodePropertyInfo()
        With writeOffAccountInfo
            .Name = "WriteOffAccount"
            .ColumnName = "WRITEOFF_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Write-off Account"
            .Description = "This code property displays the Write-off Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "X,R", False))
            .Parameters.Add(New CodeParameter("account", "writeoff_account", True))
        End With
        theSchema.Add(writeOffAccountInfo)

        Dim inKindExpenseAccountInfo As New CodePropertyInfo()
        With inKindExpenseAccountInfo
            .Name = "InKindExpenseAccount"
            .ColumnName = "IN_KIND_EXPENSE_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "In Kind Expense Account"
            .Description = "This code property displays the In Kind Expense Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "A,X", False))
            .Parameters.Add(New CodeParameter("account", "in_kind_expense_account", True))
        End With
        theSchema.Add(inKindExpenseAccountInfo)

        ' Unlike the other account properties, its account parameter gives the column name in
        ' upper case, FND_ASSET_ACCOUNT.
        Dim fundRaisingAssetAccountInfo As New CodePropertyInfo()
        With fundRaisingAssetAccountInfo
            .Name = "FundRaisingAssetAccount"
            .ColumnName = "FND_ASSET_ACCOUNT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AccountNumber)
            .Caption = "Fundraising Asset Account"
            .Description = "This code property displays the Fundraising Asset Account."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("account_class_code", "A", False))
            .Parameters.Add(New CodeParameter("account", "FND_ASSET_ACCOUNT", True))
        End With
        theSchema.Add(fundRaisingAssetAccountInfo)

        ' VatCountry is the only code property with no Parameters, and it uses the CountryCode
        ' type instead of AppCode or AccountNumber.
        Dim vatCountryInfo As New CodePropertyInfo()
        With vatCountryInfo
            .Name = "VatCountry"
            .ColumnName = "VAT_COUNTRY"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CountryCode)
            .Caption = "VAT Country"
            .Description = "This code property displays the VAT Country."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(vatCountryInfo)

        ' Despite its name, SubscriptionRecognitionDate holds an AppCode, not a date. Type
        ' SUB_REV_REC_DATE selects the code list, and its parameters are added Type first, the
        ' reverse of the other AppCode properties.
        Dim subscriptionRecognitionDateInfo As New CodePropertyInfo()
        With subscriptionRecognitionDateInfo
            .Name = "SubscriptionRecognitionDate"
            .ColumnName = "SUB_REV_RECOG_DATE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Subscription Recog. Date"
            .Description = "Field that identifies whether subscription revenue should be recognized by issue date or fulfill date. The value in this field will be evaluated by FAR670 and FAR675."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "SUB_REV_REC_DATE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", False))
        End With
        theSchema.Add(subscriptionRecognitionDateInfo)

        ' List properties have no ColumnName; each names a child collection interface and a
        ' Relationship. The pair maps this account's ProductId to the child's ProductId with
        ' propagation OnLoad, so rate codes are matched on the product only and not on the
        ' account's begin date.
        Dim rateCodesInfo As New ListPropertyInfo()
        With rateCodesInfo
            .Name = "RateCodes"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the rate codes."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
            ' MinOccurs 0 permits an empty list. MaxOccurs is 0 here, while WebControl, Product
            ' and AccountMaster set it to 1.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(rateCodesInfo)

        ' Relations follows the same ProductId-only pattern as RateCodes.
        Dim relationsInfo As New ListPropertyInfo()
        With relationsInfo
            .Name = "Relations"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRelations)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the different relationships."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRelations)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(relationsInfo)

        ' RevenueDistributions is also matched on ProductId alone, with the same occurrence limits
        ' as RateCodes.
        Dim revenueDistributionsInfo As New ListPropertyInfo()
        With revenueDistributionsInfo
            .Name = "RevenueDistributions"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRevenueDistributions)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the revenue distributions."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRevenueDistributions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(revenueDistributionsInfo)

        ' The property is typed as a single IProductWebControl, while the relationship targets the
        ' IProductWebControls collection, with MaxOccurs 1.
        Dim webControlInfo As New ListPropertyInfo()
        With webControlInfo
            .Name = "WebControl"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductWebControl)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the Web controls."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductWebControls)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(webControlInfo)

        ' Uses the same single-object pattern for the product: at most one IProduct from
        ' IProducts, matched on ProductId.
        Dim productInfo As New ListPropertyInfo()
        With productInfo
            .Name = "Product"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Product"
            .Description = "This list property displays product information for the given account."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(productInfo)

        ' Orders is the only relationship with two pairs. ProductId matches ProductId, and this
        ' account's EffectiveBeginDate matches the order detail's AccountBeginDate. An account for
        ' product 42 with a given begin date therefore sees only order details carrying both that
        ' product ID and that account begin date.
        Dim ordersInfo As New ListPropertyInfo()
        With ordersInfo
            .Name = "Orders"
            .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Orders"
            .Description = "This list property displays orders for the given account."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnLoad))
            .Relationship.Add(New RelationshipPair("EffectiveBeginDate", "AccountBeginDate", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(ordersInfo)

        ' Links through ARAccount to the general ledger account master's Account, with at most one
        ' result. This is the only relationship keyed on something other than ProductId.
        Dim accountMasterInfo As New ListPropertyInfo()
        With accountMasterInfo
            .Name = "AccountMaster"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Account Master"
            .Description = "This list property displays the account master."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ARAccount", "Account", True, ValuePropogationFlags.OnLoad))
            .Relationship.RelationshipType = RelationshipTypeEnum.OrderedList
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(accountMasterInfo)

        ' Subsystem has no ColumnName, so it is not tied to a PRODUCT_ACCOUNT column even though
        ' its PropertyType is DatabaseValue. The same holds for the two flags below.
        Dim subsystemInfo As New StringValuePropertyInfo()
        With subsystemInfo
            .Name = "Subsystem"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Subsystem"
            .Description = "This transient property displays the subsystem."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        theSchema.Add(subsystemInfo)

        ' IsBeginDateValid starts as False through CType(0, Boolean); nothing in this file sets
        ' it.
        Dim isBeginDateValidInfo As New BooleanValuePropertyInfo()
        With isBeginDateValidInfo
            .Name = "IsBeginDateValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Is Begin Date Valid"
            .Description = "This transient property is TRUE if nothing conflicts with the effective begin date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .DefaultValue = CType(0, Boolean)
        End With
        theSchema.Add(isBeginDateValidInfo)

        ' IsOrderExistsForAccount also defaults to False and has no column.
        Dim isOrderExistsForAccountInfo As New BooleanValuePropertyInfo()
        With isOrderExistsForAccountInfo
            .Name = "IsOrderExistsForAccount"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Is Order Exists For Account"
            .Description = "This transient property returns true if orders are present for the product and account definitions."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .DefaultValue = CType(0, Boolean)
        End With
        theSchema.Add(isOrderExistsForAccountInfo)

        ' Registers the finished schema in the collection's Schemas.
        Schemas.Add(theSchema)

    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance. It resolves the concrete item type for
    ''' IProductAccount and prefers that type's own public shared PropertyDescriptors method.
    ''' FlattenHierarchy also lets the search find a public shared method declared on a base class
    ''' of that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Uses the same interface-to-type lookup as InitializeClass, so the descriptors describe
        ' the resolved item class rather than a fixed one.
        Dim ti As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductAccount))

        'Get the Shared (i.e static) method named 
        'PropertyDescriptors in the implementing class.  
        Dim mi As MethodInfo = ti.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' The found method is invoked with no instance and no arguments, and its result is cast
        ' with DirectCast, so it must return a PropertyDescriptorCollection.
        ' TypeDescriptor.GetProperties in the other branch returns the type's public properties
        ' instead.
        If mi IsNot Nothing Then
            'We found the PropertyDescriptors method in the implementing class, so call it
            Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        Else
            'We don't have the generated method for properties in the class, so 
            ' just return the properties from TypeDescriptor as a stop-gap
            Return System.ComponentModel.TypeDescriptor.GetProperties(ti)
        End If

    End Function

End Class

End Namespace
