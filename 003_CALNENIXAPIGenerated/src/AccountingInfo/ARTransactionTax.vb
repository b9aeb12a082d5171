' Defines a bindable collection of AR transaction tax records and the record type it holds, both
' mapped by a schema onto the FAR_TXN_TAX table. The collection's InitializeClass resolves the
' concrete list and item types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema then registers eleven column descriptions, with ARTransactionNumber and
' OrderSalesTaxId as key positions 1 and 2. Fill(ARTransactionNumber, OrderSalesTaxId) resets the
' shared Filter, adds both keys as strings and calls the base Fill. The item class reads and
' writes every column through Getter and Setter keyed by the schema property name, so those names
' must match exactly across both classes.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core

Namespace AccountingInfo
''' <AssemblySubType>AccountingInfo</AssemblySubType>
<Serializable()> _
<System.ComponentModel.Description("A collection of AR Transaction Tax objects")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class ARTransactionTaxes
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organisation and organisation unit, which the base class keeps
    ''' for later use.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection under a parent object; the name given here survives
    ''' InitializeClass, which only replaces an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the Serializable pattern needs; all restoring of state is
    ''' left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the object.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name already supplied, for instance by the Name/ParentObject constructor, is kept;
        ' only a zero-length name falls back to the class name.
        If Me.Name.Length = 0 Then
            Me.Name = "ARTransactionTaxes"
        End If

        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo
        ' InitializeSchema later reads _ListInterface.FullName for the schema name, so it depends
        ' on this assignment having been made first.
        _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionTaxes)
        ' The concrete list type comes from the application's interface-to-type mapping rather
        ' than from GetType(ARTransactionTaxes), so another registered implementation can take its
        ' place.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionTax)
        ' The item type is resolved the same way, from the IARTransactionTax interface.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Sub-classes BusinessObjectCollection Item to return a ARTransactionTax, and to handle 
    ''' indexes outside the collection.
    ''' </summary>
    ''' <param name="nIndex">The zero-relative index into the collection.</param>
    ''' <returns>A AccountingInfo.IARTransactionTax, or nothing if index is invalid.</returns>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARTransactionTax Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.Item
        Get
            ' Out-of-range indexes return Nothing instead of raising; with three items, indexes 0
            ' to 2 are returned, while -1 and 3 both give Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' DirectCast succeeds only if the stored object really implements
                ' IARTransactionTax; any other item type in the list would raise an
                ' InvalidCastException.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARTransactionTax)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exposes an overloaded fill method for top level collections.
    ''' </summary>
    ''' <param name="ARTransactionNumber">Identifies a ARTransactionTax in the collection</param>
    ''' <param name="OrderSalesTaxId">Identifies a ARTransactionTax in the collection</param>
    Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrderSalesTaxId As Long) Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.Fill
        ' Filter belongs to the collection and outlives each call, so it is reset first; otherwise
        ' keys from an earlier Fill would be combined with these.
        Me.Filter.Reset()
        ' Filter values are strings, so the Long key is converted; 42 becomes "42".
        Me.Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
        Me.Filter.Add("OrderSalesTaxId", CStr(OrderSalesTaxId))
        ' The parameterless base Fill loads rows using the filter just built, so both key columns
        ' take part in the query it runs.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an existing AR Transaction Tax object to the collection.
    ''' </summary>
    ''' <param name="Item">The ARTransactionTax to add to the collection.</param>
    ''' <returns>Index of the last row added to the collection.</returns>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionTax) As Integer Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.Add
        ' The cast selects the base IBusinessObject overload instead of calling this method again.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index assumes the base Add appends at the end; with two items already
        ' present, the new item sits at index 2 and 2 is returned.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new AR Transaction Tax object to the collection.
    ''' </summary>
    ''' <returns>A reference to a ARTransactionTax.</returns>
    Public Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARTransactionTax Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.AddNew
        ' Goes through BindingList(Of IBusinessObject).AddNew, which puts the new object into the
        ' list at once (CancelNew can withdraw it), unlike CreateNew below.
        Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AccountingInfo.IARTransactionTax)
    End Function

    ''' <summary>
    ''' Creates a new ARTransactionTax.
    ''' </summary>
    ''' <returns>A IARTransactionTax that is already linked to the ARTransactionTaxes collection.</returns>
    ''' <remarks>The new object will not be added to the collection until some changes are actually made to it.</remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.AccountingInfo.IARTransactionTax Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.CreateNew
        ' BaseCreateNew links the new object to this collection without placing it in the list.
        Dim newItem As IBusinessObject = MyBase.BaseCreateNew
        ' The object is marked as new before it is handed back, so the new-object flag is already
        ' set on whatever the caller receives.
        newItem.IsNewObjectFlag = True
        Return DirectCast(newItem, CALNENIX.API.AccountingInfo.IARTransactionTax)
    End Function

    ''' <summary>
    ''' Removes an ARTransactionTax from the collection.
    ''' </summary>
    ''' <param name="Item">The ARTransactionTax to remove from the collection.</param>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionTax) Implements CALNENIX.API.AccountingInfo.IARTransactionTaxes.Remove
        ' The cast routes the call to the base Remove, which works on IBusinessObject.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Set up the schema object for the collection
    ''' </summary>
    ''' <remarks>The schema describes all the properties exposed by the ARTransactionTaxes.</remarks>
    Protected Overrides Sub InitializeSchema()

        ' One schema describes the whole collection; it is named after the list interface, so it
        ' depends on InitializeClass having run.
        Dim schemaObject As Core.ISchema = New Core.Schema
        schemaObject.Name = _ListInterface.FullName
        schemaObject.ItemCaption = "AR Transaction Tax"
        ' Every DatabaseProperty below maps its ColumnName onto this table.
        schemaObject.TableName = "FAR_TXN_TAX"
        schemaObject.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        '******************************************************************************************************
        ' ARTransactionNumber
        '******************************************************************************************************
        Dim aRTransactionNumber As New Core.LongValuePropertyInfo
        With aRTransactionNumber
            .Name = "ARTransactionNumber"
            .ColumnName = "FAR_TXN_NO"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Txn Number"
            .Description = "This value property displays the AR transaction number."
            .IsValueType = True
            .IsRequired = True
            ' Key position 1; with OrderSalesTaxId at position 2 it forms the two-part key, the
            ' same pair that Fill filters on.
            .KeyPosition = 1
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            ' Accepted range is plus or minus 999,999,999,999, twelve digits, which is well inside
            ' the range of Long.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            ' Every property in this schema is declared AccessReadOnly.
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            ' TypeRef names a shared data-type definition; NUMERIC_ID is also used by
            ' OrderSalesTaxId.
            .TypeRef = "NUMERIC_ID"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(aRTransactionNumber, IPropertyInfo))


        '******************************************************************************************************
        ' OrderSalesTaxId
        '******************************************************************************************************
        Dim orderSalesTaxId As New Core.LongValuePropertyInfo
        With orderSalesTaxId
            .Name = "OrderSalesTaxId"
            .ColumnName = "ORD_SALES_TAX_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Sales Tax ID"
            .Description = "This value property displays the sales tax ID."
            .IsValueType = True
            .IsRequired = True
            ' Second key column, paired with ARTransactionNumber at position 1.
            .KeyPosition = 2
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            ' Same twelve-digit range as ARTransactionNumber.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(orderSalesTaxId, IPropertyInfo))


        '******************************************************************************************************
        ' OrderNumber
        '******************************************************************************************************
        Dim orderNumber As New Core.StringValuePropertyInfo
        With orderNumber
            ' Order numbers are held as strings up to 10 characters, not as numbers.
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            .MaxLength = 10
            ' Left padding is set for this value; how the padding and the prefix below are applied
            ' is handled by the property info class.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
            ' ChrW(48) is the character "0", so the padding character is a zero digit.
            .PaddingCharacter = Global.Microsoft.VisualBasic.ChrW(48)
            .PaddingPrefix = "1"
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "ORDER_NO"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(orderNumber, IPropertyInfo))


        '******************************************************************************************************
        ' OrderLineNumber
        '******************************************************************************************************
        Dim orderLineNumber As New Core.DecimalValuePropertyInfo
        With orderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            ' The line number is a Decimal rather than an integer type, so fractional line values
            ' fit the declared type.
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            ' Line numbers are limited to plus or minus 99,999.
            .MinValue = -99999
            .MaxValue = 99999
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "numeric"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(orderLineNumber, IPropertyInfo))


        '******************************************************************************************************
        ' TransactionDate
        '******************************************************************************************************
        Dim transactionDate As New Core.DateValuePropertyInfo
        With transactionDate
            .Name = "TransactionDate"
            .ColumnName = "TXN_DATE"
            ' Only a Date type is given here, with no range limits, unlike the numeric properties.
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Txn Date"
            .Description = "This value property displays the transaction date."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "datetime"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(transactionDate, IPropertyInfo))


        '******************************************************************************************************
        ' BaseTaxAmount
        '******************************************************************************************************
        Dim baseTaxAmount As New Core.DecimalValuePropertyInfo
        With baseTaxAmount
            .Name = "BaseTaxAmount"
            .ColumnName = "BASE_TAX_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Base Tax Amount"
            .Description = "This value property displays the base tax amount."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            ' Allows thirteen digits before the decimal point and two after it, so the largest
            ' amount is 9,999,999,999,999.99 either way.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            ' The AMOUNT TypeRef names the shared monetary definition for this column.
            .TypeRef = "AMOUNT"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(baseTaxAmount, IPropertyInfo))


        '******************************************************************************************************
        ' AddedBy
        '******************************************************************************************************
        Dim addedBy As New Core.StringValuePropertyInfo
        With addedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' The four audit columns use AuditLoad while the business columns use DefaultLoad,
            ' which sets them apart in the fill priority.
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AuditLoad
            .MaxLength = 20
            ' No capitalisation rule is applied, so the user ID keeps the case it is stored with.
            .Capitalization = Enumerations.CapitalizationRuleEnum.None
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            ' AddedBy and ChangedBy share the USER_ID type definition and its 20-character limit.
            .TypeRef = "USER_ID"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(addedBy, IPropertyInfo))


        '******************************************************************************************************
        ' AddedOn
        '******************************************************************************************************
        Dim addedOn As New Core.DateValuePropertyInfo
        With addedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            ' AddedOn is marked required, whereas ChangedOn below is not.
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AuditLoad
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "datetime"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(addedOn, IPropertyInfo))


        '******************************************************************************************************
        ' ChangedBy
        '******************************************************************************************************
        Dim changedBy As New Core.StringValuePropertyInfo
        With changedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            ' Unlike AddedBy, ChangedBy and ChangedOn set no IsRequired, so the schema does not
            ' demand a modifier or modification date.
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AuditLoad
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.None
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "USER_ID"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(changedBy, IPropertyInfo))


        '******************************************************************************************************
        ' ChangedOn
        '******************************************************************************************************
        Dim changedOn As New Core.DateValuePropertyInfo
        With changedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AuditLoad
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            .TypeRef = "datetime"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(changedOn, IPropertyInfo))


        '******************************************************************************************************
        ' ConcurrencyId
        '******************************************************************************************************
        Dim concurrencyId As New Core.LongValuePropertyInfo
        With concurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultLoad
            ' The only property in the schema with an explicit default; a new record starts with a
            ' concurrency ID of 0.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.AccessReadOnly
            ' The CONCURRENCY_ID TypeRef differs from NUMERIC_ID although the range is the same.
            .TypeRef = "CONCURRENCY_ID"
        End With
        CType(schemaObject, IPropertyInfoList).Add(CType(concurrencyId, IPropertyInfo))


        ' The schema takes effect only once it is added to Schemas; properties built above but not
        ' added here would be unknown to the collection.
        Schemas.Add(schemaObject)
    End Sub

    ''' <summary>
    ''' Static method returning the PropertyDescriptors for this type.
    ''' </summary>
    ''' <returns>The PropertyDescriptorCollection for the ARTransactionTax.</returns>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Descriptors are taken from the concrete item type that the application maps to
        ' IARTransactionTax, not from this collection.
        Dim containedType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARTransactionTax))
        Dim method As System.Reflection.MethodInfo
        ' FlattenHierarchy makes a public static PropertyDescriptors inherited from a base class
        ' count too.
        method = containedType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the descriptors come from TypeDescriptor,
        ' unordered and unfiltered.
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(containedType)
        End If
        ' A static method is invoked with a Nothing target and no arguments; the result is cast
        ' back to a descriptor collection.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

End Class

''' <AssemblySubType>AccountingInfo</AssemblySubType>
<Serializable()> _
<System.ComponentModel.Description("AR Transaction Tax")> _
Public Class ARTransactionTax
    Inherits BusinessObject
    Implements CALNENIX.API.AccountingInfo.IARTransactionTax

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Identifies the class which contains ARTransactionTax objects.
    ''' </summary>
    ''' <value>A Type object.</value>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Links each item back to the collection class that defines its schema.
            Return GetType(AccountingInfo.ARTransactionTaxes)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the AR transaction number.
    ''' </summary>
    Public Overridable Property ARTransactionNumber As Long Implements CALNENIX.API.AccountingInfo.IARTransactionTax.ARTransactionNumber
        Get
            ' Getter returns an Object; CType to Long turns a Nothing into 0 rather than raising.
            Return CType(Getter("ARTransactionNumber"), Long)
        End Get
        Set(ByVal Value As Long)
            ' The key string must equal the schema property Name exactly, or the value would not
            ' reach the ARTransactionNumber column.
            Setter("ARTransactionNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the sales tax ID.
    ''' </summary>
    Public Overridable Property OrderSalesTaxId As Long Implements CALNENIX.API.AccountingInfo.IARTransactionTax.OrderSalesTaxId
        Get
            ' Same Getter pattern, keyed by the schema name OrderSalesTaxId.
            Return CType(Getter("OrderSalesTaxId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("OrderSalesTaxId", Value)
        End Set
    End Property

    ''' <summary>
    ''' The order number.
    ''' </summary>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.AccountingInfo.IARTransactionTax.OrderNumber
        Get
            ' For a String, CType leaves a Nothing from Getter as Nothing, unlike the value-type
            ' properties.
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The order line number.
    ''' </summary>
    Public Overridable Property OrderLineNumber As Decimal Implements CALNENIX.API.AccountingInfo.IARTransactionTax.OrderLineNumber
        Get
            ' Converted to Decimal to match the DecimalValuePropertyInfo declared for this column.
            Return CType(Getter("OrderLineNumber"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The transaction date.
    ''' </summary>
    Public Overridable Property TransactionDate As Date Implements CALNENIX.API.AccountingInfo.IARTransactionTax.TransactionDate
        Get
            ' A Nothing from Getter becomes the default Date value through CType.
            Return CType(Getter("TransactionDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("TransactionDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' The base tax amount.
    ''' </summary>
    Public Overridable Property BaseTaxAmount As Decimal Implements CALNENIX.API.AccountingInfo.IARTransactionTax.BaseTaxAmount
        Get
            ' The Decimal returned matches the two-decimal amount defined in the schema.
            Return CType(Getter("BaseTaxAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseTaxAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who added the record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AccountingInfo.IARTransactionTax.AddedBy
        Get
            ' The audit properties have no Set block, so callers can only read them through this
            ' class.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was added.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AccountingInfo.IARTransactionTax.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who last modified the record.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AccountingInfo.IARTransactionTax.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was last modified.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AccountingInfo.IARTransactionTax.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the concurrency ID.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AccountingInfo.IARTransactionTax.ConcurrencyId
        Get
            ' Read-only here as well; the value comes from the record's own data through Getter.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Static method returning the PropertyDescriptors for this type.
    ''' </summary>
    ''' <returns>The PropertyDescriptorCollection for the ARTransactionTax.</returns>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 10 gives eleven slots, indexes 0 to 10, one for each schema property.
        Dim propertyDescriptorList(10) As String
        ' A single attribute is used as the filter when descriptors are fetched below.
        Dim attributes(0) As System.Attribute

        propertyDescriptorList(0) = "ARTransactionNumber" 'The AR transaction number.
        propertyDescriptorList(1) = "OrderSalesTaxId" 'The sales tax ID.
        propertyDescriptorList(2) = "OrderNumber" 'The order number.
        propertyDescriptorList(3) = "OrderLineNumber" 'The order line number.
        propertyDescriptorList(4) = "TransactionDate" 'The transaction date.
        propertyDescriptorList(5) = "BaseTaxAmount" 'The base tax amount.
        propertyDescriptorList(6) = "AddedBy" 'This value property displays the name of the person who added the record.
        propertyDescriptorList(7) = "AddedOn" 'This value property displays the date the record was added.
        propertyDescriptorList(8) = "ChangedBy" 'This value property displays the name of the person who last modified the record.
        propertyDescriptorList(9) = "ChangedOn" 'This value property displays the date the record was last modified.
        propertyDescriptorList(10) = "ConcurrencyId" 'This value property displays the concurrency ID.

        ' Only properties carrying Bindable(True) are returned by the fetch below.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Descriptors come from App.TypeCache for the concrete item type rather than from a fresh
        ' reflection call each time.
        Dim oAllPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARTransactionTax)), attributes)

        ' PropertyDescriptorCollection.Sort with a name array returns a new collection listing
        ' these names first in array order, with any others after in the default order, so bound
        ' grids show columns in schema order.
        Return oAllPropertyDescriptors.Sort(propertyDescriptorList)
    End Function

End Class
End Namespace
