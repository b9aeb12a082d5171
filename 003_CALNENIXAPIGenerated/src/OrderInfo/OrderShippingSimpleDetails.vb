' A typed collection of order shipping simple detail records, built on BusinessObjectCollection.
' InitializeClass gives the collection a default name and looks up the concrete list and item
' types for their interfaces through [Global].App. InitializeSchema then builds a schema that maps
' each item property to a column of ORD_SHIPPING_SIMPLE_DETAIL, with a six-part key and value
' ranges. Fill loads a six-value filter and then calls the base Fill. The add, create and remove
' members cast between the item interface and IBusinessObject and hand the work to the base class.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces


Namespace OrderInfo
''' <summary>
''' The Bindable and ListBindable attributes let the collection serve as a data-binding list source.
''' Serializable goes with the SerializationInfo constructor further down.
''' </summary>
<Serializable()> _
<Bindable(True)> _
<System.ComponentModel.Description("A collection of OrderShippingSimpleDetail objects.")> _
<ListBindable(True)> _
Public Class OrderShippingSimpleDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails


#Region "constructors"

    ''' <summary>
    ''' Creates a new instance of the <see cref="OrderShippingSimpleDetails" /> collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Adds no state of its own. All setup happens in the base constructor and in the overrides
        ' below.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="OrderShippingSimpleDetails" /> collection.
    ''' </summary>
    ''' <param name="OrgId">The Organization for the collection.</param>
    ''' <param name="OrgUnitId">The Organization Unit for the collection.</param>
    ''' <remarks></remarks>
    Public Sub New(OrgId As String, OrgUnitId As String)
        ' Passes the organization and organization unit to the base class unchanged.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="OrderShippingSimpleDetails" /> collection.
    ''' </summary>
    ''' <param name="Name">The name of the collection that will appear in the tree view.</param>
    ''' <param name="ParentObject">A reference to the parent business object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        ' The name given here is the one InitializeClass keeps when it is not empty.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="OrderShippingSimpleDetails" /> collection.
    ''' </summary>
    ''' <param name="info">Reserved for future use.</param>
    ''' <param name="context">Reserved for future use.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor. Whatever state is restored is restored by the base class,
        ' and no collection-specific fields are read here.
        MyBase.New(info, context)


    End Sub

#End Region

#Region "Initialize call - must be called by all constructors to bind to the middle-tier component"

    ''' <summary>
    ''' Sets the type metadata the base class uses to create and cast items. InitializeSchema reads
    ''' _ListInterface, so this setup has to be in place before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Fills in a default only when Name is empty. A name already set, for example through the
        ' Name and ParentObject constructor, is kept.
        If Name.Length = 0 Then
            Name = "OrderShippingSimpleDetails"
        End If

        CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
        _ListInterface = GetType(API.OrderInfo.IOrderShippingSimpleDetails)
        ' The concrete list type is resolved at runtime from the interface through [Global].App
        ' rather than fixed in this class.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.OrderInfo.IOrderShippingSimpleDetail)
        ' The item type is resolved the same way. Items that the base class creates are therefore
        ' of the type registered for IOrderShippingSimpleDetail.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)


    End Sub

#End Region

#Region "Overridden public properties"

    ''' <summary>
    ''' Retrieves one item of the <see cref="IOrderShippingSimpleDetail" /> collection by its index.
    ''' </summary>
    ''' <param name="nIndex">The index for the item.</param>
    ''' <returns>Returns a <see cref="IOrderShippingSimpleDetail" /> object.</returns>
    ''' <value>Retrieve one item from the collection.</value>
    ''' <remarks>
    ''' The index must be an integer between 0 and <see cref="BusinessObjectCollection.Count" /> - 1.
    ''' </remarks>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderShippingSimpleDetail Implements CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails.Item
        Get
            ' An index outside 0 to Items.Count - 1 returns Nothing instead of throwing. For
            ' example, with 3 items, indexes 3 and -1 both give Nothing, so callers must check the
            ' result.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' CType throws InvalidCastException if the stored object does not implement
                ' IOrderShippingSimpleDetail.
                Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderShippingSimpleDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Find methods "




#End Region


#Region " Fill methods "

    ''' <summary>
    ''' Fills the collection
    ''' </summary>
    Public Overridable Shadows Sub Fill(OrganizationId As String, OrganizationUnitId As String, ShipViaCode As String, _
                                        CountryCode As String, ShippingCalculationCode As String, EffectiveBeginDate As Date)

        ' Clearing first keeps criteria from an earlier Fill or filter setup from being combined
        ' with this call's six values.
        Filter.Reset()

        ' Each filter key is the same as a property Name declared in InitializeSchema.
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("ShipViaCode", ShipViaCode)
        Filter.Add("ShippingCalculationCode", ShippingCalculationCode)
        ' CStr formats the date with the current culture's date/time format, so the filter text
        ' for the same date can differ between cultures.
        Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
        Filter.Add("CountryCode", CountryCode)

        ' The base Fill is called only after all six filter entries are in place. Because this
        ' method is Shadows, the base Fill overloads are hidden when the collection is used
        ' through this class.
        MyBase.Fill()

    End Sub

#End Region

#Region " Add methods "

    ''' <summary>
    ''' Adds <see cref="IOrderShippingSimpleDetail"/> to the collection with a given set of parameters.
    ''' </summary>
    Public Function Add(ByVal Item As API.OrderInfo.IOrderShippingSimpleDetail) As Integer _
        Implements API.OrderInfo.IOrderShippingSimpleDetails.Add
        ' The item is cast to IBusinessObject, so any object that does not also implement that
        ' interface fails here with InvalidCastException.
        MyBase.Add(CType(Item, IBusinessObject))
        ' Returns the last position, which is the new item's index when the base class appends at
        ' the end. With 3 items before the call, the result is 3.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new <see cref="IOrderShippingSimpleDetail"/> to the collection.
    ''' </summary>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderShippingSimpleDetail _
        Implements API.OrderInfo.IOrderShippingSimpleDetails.AddNew
        ' The base AddNew both creates and adds the item. This method only narrows the returned
        ' object to the item interface.
        Return CType(MyBase.AddNew(), API.OrderInfo.IOrderShippingSimpleDetail)
    End Function
    ''' <summary>
    ''' Creates a new <see cref="IOrderShippingSimpleDetail"/> but does not add it to the collection.
    ''' </summary>
    ''' <returns>An <see cref="IOrderShippingSimpleDetail"/> object</returns>
    Public Function CreateNew() As API.OrderInfo.IOrderShippingSimpleDetail _
        Implements API.OrderInfo.IOrderShippingSimpleDetails.CreateNew
        ' BaseCreateNew builds an item of the resolved item type without putting it in the
        ' collection. The caller can pass it to Add later.
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
        ' The new-object flag is set explicitly on the detached item before it is handed back.
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, API.OrderInfo.IOrderShippingSimpleDetail)

    End Function
#End Region


#Region " Remove methods "

    ''' <summary>
    ''' Removes a <see cref="IOrderShippingSimpleDetail" /> object from the collection.
    ''' </summary>
    ''' <param name="Item">The object to remove.</param>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(Item As API.OrderInfo.IOrderShippingSimpleDetail) _
        Implements API.OrderInfo.IOrderShippingSimpleDetails.Remove
        ' The cast to IBusinessObject is needed because the base Remove takes that type. The
        ' matching of the item is done by the base class.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Create methods "

    ''' <summary>
    ''' Overridable so that a derived class can supply the behavior. This version throws
    ''' NotImplementedException on every call.
    ''' </summary>
    Public Overridable Function CreateNewDetail(ShipViaCode As String, CountryCode As String, CalculationCode As String) As API.OrderInfo.IOrderShippingSimpleDetail _
        Implements API.OrderInfo.IOrderShippingSimpleDetails.CreateNewDetail
        Throw New NotImplementedException(" CreateNewDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region


    ''' <summary>
    ''' Builds the one schema for this list and registers it in Schemas at the end. The key order
    ''' set through KeyPosition is: OrganizationId 1, OrganizationUnitId 2, ShipViaCode 3,
    ''' CountryCode 4, ShippingCalculationCode 5, EffectiveBeginDate 6. This differs from the order
    ''' in which the properties are added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Info As IPropertyInfo
        Dim MySchema As ISchema = New Schema
        ' Naming the schema after _ListInterface depends on InitializeClass having already set
        ' that field. Otherwise FullName would be read from Nothing.
        MySchema.Name = _ListInterface.FullName
        MySchema.ItemCaption = "Order Shipping Simple Detail"
        MySchema.TableName = "ORD_SHIPPING_SIMPLE_DETAIL"
        ' The schema is bound to a table, so each property with a ColumnName maps to a column of
        ' that table.
        MySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        '        OrganizationId PropertyKey of type String()
        '     OrganizationUnitId PropertyKey of type String()
        'EffectiveBeginDate PropertyKey of type DateTime()
        'EffectiveEndDate PropertyValue of type DateTime()
        'BaseOrderShipAmount PropertyValue of type Decimal()
        'AmountOrPercent PropertyValue of type Decimal()
        'AddedBy PropertyValue of type String()
        'AddedOn PropertyValue of type DateTime()
        'ChangedBy PropertyValue of type String()
        'ChangedOn PropertyValue of type DateTime()
        'ConcurrencyId PropertyValue of type Long()
        'ShipViaCode PropertyKey of type Code()
        'ShippingCalculationCode PropertyKey of type Code()
        '     CountryCode PropertyKey of type Code()
        'SortedKey PropertyTransient of type String()

        ' OrganizationId PropertyKey of type String()
        Info = New CALNENIX.API.Core.StringValuePropertyInfo
        ' Info is declared as IPropertyInfo, so it must be cast to the concrete class to reach the
        ' string-specific settings such as MaxLength and Capitalization.
        With CType(Info, StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Key columns are marked read-only on update, so a saved record's key values are fixed
            ' once inserted.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' Organization IDs are limited to 8 characters and stored in upper case.
            ' OrganizationUnitId below uses the same rule.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "ORG"
        End With
        MySchema.Add(Info)

        '     OrganizationUnitId PropertyKey of type String()
        Info = New CALNENIX.API.Core.StringValuePropertyInfo
        With CType(Info, StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "ORG"
        End With
        MySchema.Add(Info)

        'EffectiveBeginDate PropertyKey of type DateTime()
        Info = New CALNENIX.API.Core.DateValuePropertyInfo
        With CType(Info, DateValuePropertyInfo)
            .Name = "EffectiveBeginDate"
            .ColumnName = "EFFECTIVE_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "This value property displays the effective begin date."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' The begin date is the last key part, at position 6. Records that share the first
            ' five key values are told apart by this date.
            .KeyPosition = 6
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "datetime"
        End With
        MySchema.Add(Info)

        'EffectiveEndDate PropertyValue of type DateTime()
        Info = New CALNENIX.API.Core.DateValuePropertyInfo
        ' The end date is neither required nor part of the key, so a detail may have no end date.
        With CType(Info, DateValuePropertyInfo)
            .Name = "EffectiveEndDate"
            .ColumnName = "EFFECTIVE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the effective end date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "datetime"
        End With
        MySchema.Add(Info)

        'BaseOrderShipAmount PropertyValue of type Decimal()
        Info = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With CType(Info, DecimalValuePropertyInfo)
            .Name = "BaseOrderShipAmount"
            .ColumnName = "BASE_ORDER_SHIP_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Base Ship Amount"
            .Description = "This value property displays the base ship amount."
            .IsValueType = True
            .IsRequired = True
            ' The value defaults to 0 and must stay between 0 and 9999999999.99, which allows ten
            ' integer digits and two decimals. Negative amounts are outside the range.
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "PRICE"
        End With
        MySchema.Add(Info)

        'AmountOrPercent PropertyValue of type Decimal()
        Info = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With CType(Info, DecimalValuePropertyInfo)
            ' Uses the same PRICE type ref and the same 0 to 9999999999.99 range as the base
            ' amount. The single column holds either an amount or a percent.
            .Name = "AmountOrPercent"
            .ColumnName = "AMOUNT_OR_PERCENT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Amount or Percent"
            .Description = "This value property displays the amount or percent."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "PRICE"
        End With
        MySchema.Add(Info)

        'AddedBy PropertyValue of type String()
        Info = New CALNENIX.API.Core.StringValuePropertyInfo
        With CType(Info, StringValuePropertyInfo)
            .Name = "AddedBy"
            ' The ADDOPER column is required and limited to 20 upper-case characters.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "USER_ID"
        End With
        MySchema.Add(Info)

        'AddedOn PropertyValue of type DateTime()
        Info = New CALNENIX.API.Core.DateValuePropertyInfo
        ' AddedOn is not marked required, unlike AddedBy.
        With CType(Info, DateValuePropertyInfo)

            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "datetime"
        End With
        MySchema.Add(Info)

        'ChangedBy PropertyValue of type String()
        Info = New CALNENIX.API.Core.StringValuePropertyInfo
        ' ChangedBy has no IsRequired setting, so a record that has never been modified can leave
        ' it empty.
        With CType(Info, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "USER_ID"
        End With
        MySchema.Add(Info)

        'ChangedOn PropertyValue of type DateTime()
        Info = New CALNENIX.API.Core.DateValuePropertyInfo
        With CType(Info, DateValuePropertyInfo)

            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "datetime"
        End With
        MySchema.Add(Info)

        'ConcurrencyId PropertyValue of type Long()
        Info = New CALNENIX.API.Core.LongValuePropertyInfo
        ' The concurrency ID ranges from 0 to 999999999999, which allows twelve digits.
        With CType(Info, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value record displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ImplementOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        MySchema.Add(Info)

        'ShipViaCode PropertyKey of type Code()
        Info = New CALNENIX.API.Core.CodePropertyInfo
        ' A code property typed as AppCode. The Subsystem ORD and Type SHIP_VIA parameters select
        ' which code list the value belongs to.
        With CType(Info, CodePropertyInfo)
            .Name = "ShipViaCode"
            .ColumnName = "SHIP_VIA_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Ship-Via"
            .Description = "This code property displays the Ship-Via code."
            .KeyPosition = 3
            ' DatabaseFill priority marks this code to be loaded as part of the database fill.
            ' ShippingCalculationCode and CountryCode below use the same setting.
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DatabaseFill
            .IsRequired = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
        End With
        MySchema.Add(Info)

        'ShippingCalculationCode PropertyKey of type Code()
        Info = New CALNENIX.API.Core.CodePropertyInfo
        ' Uses the same AppCode mechanism as ShipViaCode, but with the SHIPPING_CALCULATION type
        ' parameter, so its values come from a separate list.
        With CType(Info, CodePropertyInfo)
            .Name = "ShippingCalculationCode"
            .ColumnName = "SHIPPING_CALCULATION_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Shipping Calculation Method"
            .Description = "This code property displays the Shipping Calculation Method code."
            .KeyPosition = 5
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DatabaseFill
            .IsRequired = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "SHIPPING_CALCULATION", False))
        End With
        MySchema.Add(Info)

        '     CountryCode PropertyKey of type Code()
        Info = New CALNENIX.API.Core.CodePropertyInfo
        ' The country code uses the CountryCodeAll type with no code parameters, and its default
        ' value is "USA".
        With CType(Info, CodePropertyInfo)
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CountryCodeAll)
            .Caption = "Country"
            .Description = "This code property displays the Country code."
            .KeyPosition = 4
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DatabaseFill
            .IsRequired = True
            .AccessModifier = AccessModifiers.ImplementOnly
            .DefaultValue = "USA"

        End With
        MySchema.Add(Info)

        'SortedKey PropertyTransient of type String()

        Info = New CALNENIX.API.Core.StringValuePropertyInfo
        ' No ColumnName is set, so this property has no table column and is not read from or
        ' written to the table.
        With CType(Info, StringValuePropertyInfo)
            .Name = "SortedKey"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sorted Key"
            .Description = "This transient property displays Sorted Key Value."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ImplementOnly
        End With
        MySchema.Add(Info)
        ' The schema is added only after every property has been added to it.
        Schemas.Add(MySchema)

    End Sub

    ''' <summary>
    ''' Shared, so descriptors can be obtained without creating a collection. It resolves the
    ''' registered item type and prefers that type's own public static PropertyDescriptors method.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderShippingSimpleDetail))
        ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors that the
        ' item type inherits from a base class.
        Dim method As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' When the item type has no such method, the descriptors come from standard
            ' TypeDescriptor reflection over the item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
        Else
            ' The method is static and takes no arguments, so both Invoke arguments are Nothing.
            ' The cast throws if the method returns another type.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function


End Class
End Namespace
