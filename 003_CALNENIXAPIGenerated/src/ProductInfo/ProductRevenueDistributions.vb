' Defines a bindable, serializable collection of product revenue distribution items that sits on
' an inherited business-object collection and exposes its items through typed interfaces. The
' InitializeClass override fixes the list and item interfaces and resolves their concrete classes
' through App. The InitializeSchema override builds the one schema describing the
' PRODUCT_REVENUE_DISTRIBUTION table: a four-part key, value and audit columns, a coded
' distribution method, foreign-key lists to products, order details and ledger accounts, and four
' properties with no column. The typed Fill overload loads rows by the full key through the
' inherited filter. Add, AddNew, CreateNew and Remove cast between the item interface and the base
' IBusinessObject so the untyped base does the work.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Generated.ProductInfo

Namespace ProductInfo

''' --------------------------------------------------------------------------------
''' <summary>
''' A collection of ProductRevenueDistribution objects.
''' </summary>
''' --------------------------------------------------------------------------------
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of ProductRevenueDistribution objects.")> _
Public Class ProductRevenueDistributions
    Inherits BusinessObjectCollection
    Implements IProductRevenueDistributions

    ''' <summary>
    ''' Backing field for CurrrentDefaultDate, so it holds the Date default until something assigns
    ''' it. Because it is Friend, other types in the same assembly can read or set it without going
    ''' through the property.
    ''' </summary>
    Friend _CurrrentDefaultDate As Date

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes OrgId and OrgUnitId unchanged to the base constructor; this class keeps no copy of
    ''' them.
    ''' </summary>
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection hangs under a parent object. A non-empty Name given here survives
    ''' InitializeClass, which supplies the default name only when Name is empty.
    ''' </summary>
    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that lets the runtime formatter rebuild the collection from the
    ''' base's serialization data; nothing extra is restored here.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The interfaces are fixed here, but the concrete list and item types are looked up through
    ''' App at run time rather than named in this class. Whatever class App returns for each
    ''' interface is what ends up in _ListType and _ItemType.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Name may already be set by the (Name, ParentObject) constructor, so the default is
        ' applied only when it is empty.
        If Me.Name.Length = 0 Then Me.Name = "ProductRevenueDistributions"
        Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
        Me._ListInterface = GetType(IProductRevenueDistributions)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IProductRevenueDistribution)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Indexes below zero or at or past Items.Count return Nothing instead of throwing, so callers
    ''' must test for Nothing. For example, with 3 items index 2 returns the last item and index 3
    ''' returns Nothing.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex As Integer) As IProductRevenueDistribution Implements IProductRevenueDistributions.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IProductRevenueDistribution)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows matching one full key. Reset comes first so conditions left from an earlier
    ''' load cannot narrow this one. The four filter names match the schema properties with
    ''' KeyPosition 1 to 4, and the parameterless Fill then runs with the filter built here.
    ''' </summary>
    Public Overloads Overridable Sub Fill(ByVal ProductId As Long, ByVal EffectiveBeginDate As DateTime, ByVal RevenueAccount As String, ByVal LinkedProductId As Long)
        Me.Filter.Reset()
        ' The filter takes string values, so numeric IDs are converted first; for example
        ' ProductId 42 is added as "42".
        Me.Filter.Add("ProductId", CStr(ProductId))
        ' CStr formats the date according to the current thread culture, so the filter text
        ' depends on that culture.
        Me.Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
        Me.Filter.Add("RevenueAccount", RevenueAccount)
        Me.Filter.Add("LinkedProductId", CStr(LinkedProductId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns the index of the last item after the add. For example, with 4 items before the call,
    ''' Count becomes 5 and the method returns 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IProductRevenueDistribution) As Integer Implements IProductRevenueDistributions.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creation is left to the base AddNew. The CType to the item interface throws
    ''' InvalidCastException if the returned object does not implement IProductRevenueDistribution.
    ''' </summary>
    Public Overloads Function AddNew() As IProductRevenueDistribution Implements IProductRevenueDistributions.AddNew
        Return CType(MyBase.AddNew, IProductRevenueDistribution)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag on the returned
    ''' object before casting it to the item interface.
    ''' </summary>
    Public Overloads Function CreateNew() As IProductRevenueDistribution Implements IProductRevenueDistributions.CreateNew
        Dim o As IBusinessObject = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return CType(o, IProductRevenueDistribution)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so the untyped base Remove does the work.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IProductRevenueDistribution) Implements IProductRevenueDistributions.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Plain get and set over _CurrrentDefaultDate with no validation. Overridable, so a derived
    ''' class can replace either accessor.
    ''' </summary>
    Public Overridable Property CurrrentDefaultDate As Date Implements IProductRevenueDistributions.CurrrentDefaultDate
        Get
            Return Me._CurrrentDefaultDate
        End Get
        Set(value As Date)
            Me._CurrrentDefaultDate = value
        End Set
    End Property

    Public Overridable Function CreateRevenueDistributionFromComponents(productID As Long, effectiveBeginDate As Date) As Boolean Implements IProductRevenueDistributions.CreateRevenueDistributionFromComponents
        Throw New NotImplementedException(" CreateRevenueDistributionFromComponents is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Builds the single schema for this list and registers it at the end. Properties are added in
    ''' a fixed order: the four key columns (KeyPosition 1 to 4), the other columns, the coded
    ''' method, the related lists, and then the properties without a ColumnName. Each block starts
    ''' with New, so every property gets its own object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema
        Dim oStringProperty As StringValuePropertyInfo
        Dim oDateProperty As DateValuePropertyInfo
        Dim oCodeProperty As CodePropertyInfo
        Dim oListProperty As ListPropertyInfo
        Dim oLongProperty As LongValuePropertyInfo
        Dim oDecimalProperty As DecimalValuePropertyInfo
        Dim oBooleanProperty As BooleanValuePropertyInfo
        Dim oIntegerProperty As IntegerValuePropertyInfo

        oSchema = New Schema
        ' The schema is named after the list interface's full name rather than the concrete class.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Product Revenue Distribution"
        oSchema.TableName = "PRODUCT_REVENUE_DISTRIBUTION"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        'ProductId
        oLongProperty = New LongValuePropertyInfo
        With oLongProperty
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 to 4 on ProductId, EffectiveBeginDate, RevenueAccount and
            ' LinkedProductId makes up the composite key that the typed Fill filters on.
            .KeyPosition = 1
            .MinValue = 0
            ' Declared bounds are 0 to 999999999999; LinkedProductId and ConcurrencyId declare the
            ' same range.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oLongProperty)

        'EffectiveBeginDate
        oDateProperty = New DateValuePropertyInfo
        With oDateProperty
            .Name = "EffectiveBeginDate"
            .ColumnName = "EFFECTIVE_BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Begin Date"
            .Description = "This value property displays the effective begin date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        'RevenueAccount
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "RevenueAccount"
            .ColumnName = "REVENUE_ACCOUNT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Revenue Account"
            .Description = "This value property displays the revenue account."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' MaxLength 32 is the same limit DeferredAccount uses, and both share the ACCOUNT_NO
            ' TypeRef.
            .MaxLength = 32
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "ACCOUNT_NO"
        End With
        oSchema.Add(oStringProperty)

        ' LinkedProductId
        oLongProperty = New LongValuePropertyInfo
        With oLongProperty
            .Name = "LinkedProductId"
            .ColumnName = "LINKED_PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Linked Product ID"
            .Description = "This value property displays the linked product's ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oLongProperty)

        'EffectiveEndDate
        oDateProperty = New DateValuePropertyInfo
        With oDateProperty
            .Name = "EffectiveEndDate"
            .ColumnName = "EFFECTIVE_END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "End Date"
            .Description = "This value property displays the effective end date."
            .IsValueType = True
            ' Unlike the begin date, the end date is not part of the key, is not required, and is
            ' flagged read-only on both insert and update.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        'DeferredAccount
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "DeferredAccount"
            .ColumnName = "DEFERRED_ACCOUNT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Deferred Revenue Account"
            .Description = "This value property displays the deferred revenue account."
            .IsValueType = True
            ' Required although it is not part of the key, as are DistributionPct,
            ' DistributionMethodCode and AddedBy.
            .IsRequired = True
            .MaxLength = 32
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "ACCOUNT_NO"
        End With
        oSchema.Add(oStringProperty)

        'DistributionPct
        oDecimalProperty = New DecimalValuePropertyInfo
        With oDecimalProperty
            .Name = "DistributionPct"
            .ColumnName = "DISTRIBUTION_PCT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Distribution Percent"
            .Description = "This value property displays the distribution percent."
            .IsValueType = True
            .IsRequired = True
            ' The percent is bounded from 0 to 100, so 25.5 falls inside the range and 150 falls
            ' outside it.
            .MinValue = 0D
            .MaxValue = 100D
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "numeric"
        End With
        oSchema.Add(oDecimalProperty)

        'Priority
        oIntegerProperty = New IntegerValuePropertyInfo
        With oIntegerProperty
            .Name = "Priority"
            .ColumnName = "PRIORITY"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Priority"
            .Description = "This value property displays the priority."
            .IsValueType = True
            ' Priority is optional and bounded from -999 to 999, so negative priorities are within
            ' range.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "SORT_ORDER"
        End With
        oSchema.Add(oIntegerProperty)

        'MinimumAmount
        oDecimalProperty = New DecimalValuePropertyInfo
        With oDecimalProperty
            .Name = "MinimumAmount"
            .ColumnName = "MINIMUM_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Min Amount"
            .Description = "This value property displays the minimum amount."
            .IsValueType = True
            ' MinimumAmount is optional and may be negative; its bounds run from -9999999999.99 to
            ' 9999999999.99.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "PRICE"
        End With
        oSchema.Add(oDecimalProperty)

        'AddedBy
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "AddedBy"
            ' The audit column names differ from the property names: AddedBy maps to ADDOPER and
            ' ChangedBy to MODOPER. Both user fields carry the Uppercase rule and a 20-character
            ' limit.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required while ChangedBy below is not, and neither audit date is
            ' required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oStringProperty)

        'AddedOn
        oDateProperty = New DateValuePropertyInfo
        With oDateProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        'ChangedBy
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oStringProperty)

        'ChangedOn
        oDateProperty = New DateValuePropertyInfo
        With oDateProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        'ConcurrencyId
        oLongProperty = New LongValuePropertyInfo
        With oLongProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oLongProperty)

        'DistributionMethodCode
        oCodeProperty = New CodePropertyInfo
        With oCodeProperty
            ' Values are AppCode items rather than plain strings. The two CodeParameter entries,
            ' Subsystem "ORD" and Type "DISTRIBUTION_METHOD", are the only place this property's
            ' code set is named.
            .Name = "DistributionMethodCode"
            .ColumnName = "DISTRIBUTION_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Distribution Method"
            .Description = "This code property displays the Distribution Method Code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicAccess
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "DISTRIBUTION_METHOD", False))
        End With
        oSchema.Add(oCodeProperty)

        'Product
        '   Products
        oListProperty = New ListPropertyInfo
        With oListProperty
            ' A link to at most one product, joined on ProductId with ChildToParent propagation.
            ' The account and linked-product lists below use ParentToChild instead.
            .Name = "Product"
            .Type = GetType(IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Product"
            .Description = "This list property displays the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ChildToParent))
            .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oListProperty)

        'OrdersForAccount
        oListProperty = New ListPropertyInfo
        With oListProperty
            .Name = "OrdersForAccount"
            ' Joins on only two of the four key parts: ProductId to ProductId and
            ' EffectiveBeginDate to RevenueDistributionBeginDate. So every row sharing a product
            ' and begin date sees the same orders, whatever its account or linked product.
            .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Orders for  this Revenue account"
            .Description = "This list property displays orders for the revenue account."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ChildToParent))
            .Relationship.Add(New RelationshipPair("EffectiveBeginDate", "RevenueDistributionBeginDate", True, ValuePropogationFlags.ChildToParent))
            .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oListProperty)

        'DeferredAccountInfo
        oListProperty = New ListPropertyInfo
        With oListProperty
            ' This list and RevenueAccountInfo target the same ledger account collection. They
            ' differ only in which local column, DeferredAccount or RevenueAccount, is matched to
            ' Account.
            .Name = "DeferredAccountInfo"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "DeferredAccountInfo"
            .Description = "This list property displays information about the deferred account."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("DeferredAccount", "Account", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oListProperty)

        'RevenueAccountInfo
        oListProperty = New ListPropertyInfo
        With oListProperty
            .Name = "RevenueAccountInfo"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "RevenueAccountInfo"
            .Description = "This list property displays information about the revenue account."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("RevenueAccount", "Account", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oListProperty)

        'LinkedProduct
        oListProperty = New ListPropertyInfo
        With oListProperty
            ' Uses the same target collection as Product but is joined from LinkedProductId, so
            ' one row can refer to two different products.
            .Name = "LinkedProduct"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Linked Product"
            .Description = "This list property displays the linked products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("LinkedProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oListProperty)

        'IsAccountPairAlreadyExist
        oBooleanProperty = New BooleanValuePropertyInfo
        With oBooleanProperty
            ' This and the three properties after it set no ColumnName, unlike every earlier value
            ' or code property in this schema, and their descriptions call them transient.
            .Name = "IsAccountPairAlreadyExist"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Is Account Pair Already Exist"
            .Description = "This transient property is TRUE if an account pair already exists."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
            ' Starts as True, whereas PreventRecursion below starts as False.
            .DefaultValue = True
        End With
        oSchema.Add(oBooleanProperty)

        'PreventRecursion
        oBooleanProperty = New BooleanValuePropertyInfo
        With oBooleanProperty
            .Name = "PreventRecursion"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Prevent Recursion"
            .Description = "This transient property, when set to true, skips certain business rules coded for the property. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
            .DefaultValue = False
        End With
        oSchema.Add(oBooleanProperty)

        'DeferredAccountDescription
        oStringProperty = New StringValuePropertyInfo
        ' This and RevenueAccountDescription are plain strings with no length limit or
        ' requirement, unlike the account columns they describe.
        With oStringProperty
            .Name = "DeferredAccountDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Deferred Account Description"
            .Description = "This transient property displays the deferred account description."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oStringProperty)

        'RevenueAccountDescription
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "RevenueAccountDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.StandardProperty
            .Caption = "Revenue Account Description"
            .Description = "This transient property displays the revenue account description."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicAccess
        End With
        oSchema.Add(oStringProperty)

        ' Registration happens last, after every property has been added to the schema.
        Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance. It finds the concrete item class for the
    ''' item interface and, if that class exposes a public static PropertyDescriptors
    ''' (FlattenHierarchy also finds one inherited from a base class), invokes it. Otherwise it
    ''' falls back to TypeDescriptor.GetProperties on that class. GetMethod matches by name alone,
    ''' so another method with that name but a different shape would fail at Invoke or at the cast.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim oMethodInfo As MethodInfo
        Dim oClassType As Type = App.GetAPITypeForInterface(GetType(IProductRevenueDistribution))
        oMethodInfo = oClassType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If oMethodInfo Is Nothing Then
            Return TypeDescriptor.GetProperties(oClassType)
        Else
            ' A Nothing target and no arguments suit a shared parameterless method. The returned
            ' object is cast back to PropertyDescriptorCollection.
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
