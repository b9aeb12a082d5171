' Defines a bindable, serializable collection of product shipping records and the metadata that
' maps them to the PRODUCT_SHIPPING table. InitializeClass names the list and resolves the
' concrete list and item types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema builds one schema that describes the columns, the four-part key, code lookups,
' related lists and transient flags. The keyed Fill overload turns its four arguments into filter
' entries and hands off to the inherited Fill, which does the loading. The indexer, Add, AddNew,
' CreateNew and Remove wrap the base collection and cast to the item interface, and the shared
' PropertyDescriptors exposes the item type's descriptors for binding.
Option Explicit On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports [Global]

Namespace ProductInfo

    ''' <summary>
    ''' A collection of ProductShipping objects.
    ''' </summary>
    <Serializable(),
     Description("A collection of ProductShipping objects."),
     ComponentModel.ListBindable(True),
     ComponentModel.Bindable(True)>
    Public Class ProductShippings
        Inherits API.Core.BusinessObjectCollection
        Implements API.ProductInfo.IProductShippings

#Region " Constructors "

        ''' <summary>
        ''' BaseList constructor (no parameters).
        ''' </summary>
        Public Sub New()
            ' Construction is left entirely to the base collection; the class-specific values are
            ' set in the InitializeClass and InitializeSchema overrides below, not in any
            ' constructor.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' BaseList constructor given OrgId and OrgUnitId.
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                 ByVal OrgUnitId As String)

            ' Passes the organization identifiers straight to the base; this class keeps no fields
            ' of its own for them.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' BaseList constructor given Name and Parent.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                ByVal ParentObject As API.Core.IBusinessObject)

            ' A name given here survives initialization, because InitializeClass assigns the
            ' default name only when Name is empty.
            MyBase.New(Name, ParentObject)

        End Sub


        ''' <summary>
        ''' BaseList DeSerialization constructor.
        ''' </summary>
        ''' <param name="info">An instance of SerializationInfo.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                ByVal context As System.Runtime.Serialization.StreamingContext)

            ' This signature is the one .NET deserialization looks for on ISerializable types;
            ' restoring state is left entirely to the base from info and context.
            MyBase.New(info, context)

        End Sub

#End Region 'Constructors

#Region " Class Methods "

        ''' <summary>
        ''' Initialize override of base class to set class specific values.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Keeps a caller-supplied name, such as one passed to the Name and Parent constructor,
            ' and falls back to "ProductShippings" only when Name has zero length.
            If Me.Name.Length = 0 Then Me.Name = "ProductShippings"
            Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
            ' The list interface is recorded before InitializeSchema needs it, since the schema
            ' name is built from its FullName.
            Me._ListInterface = GetType(API.ProductInfo.IProductShippings)
            ' The concrete list type is looked up from the interface rather than named directly,
            ' so whatever class App maps to IProductShippings is the one used.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            ' The item interface and item type are resolved the same way, and the typed members
            ' below cast base items to IProductShipping, so the mapped item type has to implement
            ' that interface or those casts throw.
            Me._ItemInterface = GetType(API.ProductInfo.IProductShipping)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub


        ''' <summary>
        ''' Object level indexer to support collection behavior.
        ''' </summary>
        ''' <param name="nIndex">Index of object to return.</param>
        ''' <returns>An ItemInterface object.</returns>
        Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductShipping Implements API.ProductInfo.IProductShippings.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing, and that includes
                ' negatives and every index on an empty list; for example, with three items index
                ' 2 returns the last item while index 3 returns Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.ProductInfo.IProductShipping)
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Fills the ProductShippings collection with ProductShipping objects obtained from the data store that match the specified key values.
        ''' </summary>
        ''' <param name="ProductId">The value to use in filtering the ProductId column values.</param>
        ''' <param name="ShipViaCode">The value to use in filtering the ShipViaCode column values.</param>
        ''' <param name="EffectiveBeginDate">The value to use in filtering the EffectiveBeginDate column values.</param>
        ''' <param name="DomesticOrForeign">The value to use in filtering the DomesticOrForeign column values.</param>
        ''' <remarks>
        ''' <para>
        ''' The ProductShipping objects are loaded into this ProductShippings collection as a list. The list includes all objects that match the specified 
        ''' key values. Prior to adding the loaded objects to the list, any existing objects are removed from the list.
        ''' </para>
        ''' <para>
        ''' If this method is successful, the state of this collection will be Lifecycle.Fetched. If an error occurs during the Fill operation, such as not 
        ''' being able to connect to the data store, database errors, invalid input parameters, and other such system errors, an exception is thrown and
        ''' this collection is left as is.
        ''' </para>
        ''' <para>
        ''' <b>NOTE:</b> If a Fill method is not able to locate any objects that match the specified key values, this is not considered to be a system
        ''' error condition and no exception is thrown. When a Fill results in zero objects matching the key values, this collection is simply cleared and
        ''' no items are added to this collection.
        ''' </para>
        ''' </remarks>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, _
           ByVal ShipViaCode As String, _
           ByVal EffectiveBeginDate As Date, _
           ByVal DomesticOrForeign As Boolean) Implements API.ProductInfo.IProductShippings.Fill

            ' Reset removes criteria left from an earlier Fill or filter setup, so only the four
            ' key values below are present when the load runs.
            Filter.Reset()
            ' The entries follow the schema's key order: ProductId is KeyPosition 1, ShipViaCode
            ' 2, EffectiveBeginDate 3 and DomesticOrForeign 4, so one call supplies every key
            ' part.
            Filter.Add("ProductId", ProductId)
            Filter.Add("ShipViaCode", ShipViaCode)
            Filter.Add("EffectiveBeginDate", EffectiveBeginDate)
            ' DomesticOrForeign is passed as a Boolean, matching the False default that its schema
            ' entry declares even though the schema treats it as a code property.
            Filter.Add("DomesticOrForeign", DomesticOrForeign)
            ' The parameterless inherited Fill performs the actual load against the Filter entries
            ' just added; this overload only prepares the criteria.
            Fill()

        End Sub

        ''' <summary>
        ''' Adds the specified object to the Items collection of the BusinessObjectCollection.
        ''' </summary>
        ''' <param name="Item">The object to add.</param>
        ''' <returns>The position into which the new object was inserted</returns>
        Public Shadows Function Add(Item As API.ProductInfo.IProductShipping) As Integer Implements API.ProductInfo.IProductShippings.Add
            ' The item goes to the base Add unchanged, with no check beyond the parameter's
            ' interface type.
            MyBase.Add(Item)
            ' The reported position is Count - 1, the last index; adding to an empty list reports
            ' 0, and adding to a list of four reports 4.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Inserts a new object into the collection.
        ''' </summary>
        ''' <returns>A reference to the newly created object.</returns>
        Public Shadows Function AddNew() As API.ProductInfo.IProductShipping Implements API.ProductInfo.IProductShippings.AddNew
            ' Unlike CreateNew, the base AddNew places the new object in the collection; this
            ' wrapper only casts the result to IProductShipping.
            Return CType(MyBase.AddNew, API.ProductInfo.IProductShipping)

        End Function

        ''' <summary>
        ''' Creates a new object in the collection.
        ''' </summary>
        ''' <returns>A reference to the newly created object.</returns>
        ''' <remarks>
        ''' The new object object is not inserted into the collection.
        ''' </remarks>
        Public Function CreateNew() As API.ProductInfo.IProductShipping Implements API.ProductInfo.IProductShippings.CreateNew

            ' The instance comes from the base factory typed as IBusinessObject, so the flag below
            ' can be set before the interface cast.
            Dim item As IBusinessObject = MyBase.BaseCreateNew
            ' The flag is set explicitly on this detached instance; nothing in this class sets it
            ' on objects obtained through AddNew or Add.
            item.IsNewObjectFlag = True
            Return CType(item, API.ProductInfo.IProductShipping)

        End Function

        ''' <summary>
        ''' Removes the specified object from the Items collection of the BusinessObjectCollection.
        ''' </summary>
        ''' <param name="Item">The object to remove.</param>      
        Public Overloads Sub Remove(Item As API.ProductInfo.IProductShipping) Implements API.ProductInfo.IProductShippings.Remove
            ' Delegates to the base Remove; the typed parameter limits callers to IProductShipping
            ' items.
            MyBase.Remove(Item)
        End Sub

        Public Overridable Sub UpdateEndDates() Implements API.ProductInfo.IProductShippings.UpdateEndDates

            Throw New NotImplementedException(" UpdateEndDates is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function CreateProductShipping(ByVal ShipViaCode As String, ByVal BeginDate As Date, ByVal IsDomestic As Boolean) As API.ProductInfo.IProductShipping Implements API.ProductInfo.IProductShippings.CreateProductShipping

            Throw New NotImplementedException(" CreateProductShipping is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateProductShipping(ByVal ShipViaCode As String) As API.ProductInfo.IProductShipping Implements API.ProductInfo.IProductShippings.CreateProductShipping

            Throw New NotImplementedException(" CreateProductShipping is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region " Schema "

        Protected Overrides Sub InitializeSchema()

            ' A single Schema instance collects every property definition below and is registered
            ' only at the end of this method.
            Dim sch As ISchema

            sch = New Schema()
            ' The schema name comes from the list interface, so _ListInterface must already be set
            ' by InitializeClass, or FullName is read from Nothing.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Product Shipping"
            ' Maps the collection to the PRODUCT_SHIPPING table as a plain table object.
            sch.TableName = "PRODUCT_SHIPPING"
            sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' ProductId is the first key part, required, read-only through the API and limited to
            ' 0 through 999999999999, so any non-negative id of up to twelve digits passes the
            ' range.
            Dim productIdInfo As New LongValuePropertyInfo()
            With productIdInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(productIdInfo)

            ' EffectiveBeginDate is the third key part and is required.
            Dim effectiveBeginDateInfo As New DateValuePropertyInfo()
            With effectiveBeginDateInfo
                .Name = "EffectiveBeginDate"
                .ColumnName = "EFFECTIVE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                ' IsReadOnly.OnUpdate marks the begin date read-only for updates while it stays
                ' required, so it is the value given when the row is first written.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "datetime"
            End With
            sch.Add(effectiveBeginDateInfo)

            ' EffectiveEndDate is neither required nor part of the key, so rows may leave it
            ' unset.
            Dim effectiveEndDateInfo As New DateValuePropertyInfo()
            With effectiveEndDateInfo
                .Name = "EffectiveEndDate"
                .ColumnName = "EFFECTIVE_END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "datetime"
            End With
            sch.Add(effectiveEndDateInfo)

            ' The surcharge and override amounts share the PRICE type reference and a symmetric
            ' range of minus to plus 9999999999.99, ten integer digits and two decimals, so
            ' negative amounts are accepted.
            Dim surchargeAmountInfo As New DecimalValuePropertyInfo()
            With surchargeAmountInfo
                .Name = "SurchargeAmount"
                .ColumnName = "SURCHARGE_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Shipping Surcharge"
                .Description = "This value property displays the surcharge amount."
                .IsValueType = True
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "PRICE"
            End With
            sch.Add(surchargeAmountInfo)

            Dim overrideAmountInfo As New DecimalValuePropertyInfo()
            With overrideAmountInfo
                .Name = "OverrideAmount"
                .ColumnName = "OVERRIDE_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Shipping Override"
                .Description = "This value property displays the override amount."
                .IsValueType = True
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "PRICE"
            End With
            sch.Add(overrideAmountInfo)

            ' AddedBy is required and capped at 20 characters under the LAneCaps capitalization
            ' rule; ChangedBy below has the same length and rule but is optional.
            Dim addedByInfo As New StringValuePropertyInfo()
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.LAneCaps
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "USER_ID"
            End With
            sch.Add(addedByInfo)

            ' The audit dates map to ADDDATE and MODDATE, and none of the four audit properties
            ' carries a key position.
            Dim addedOnInfo As New DateValuePropertyInfo()
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "datetime"
            End With
            sch.Add(addedOnInfo)

            Dim changedByInfo As New StringValuePropertyInfo()
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.LAneCaps
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "USER_ID"
            End With
            sch.Add(changedByInfo)

            Dim changedOnInfo As New DateValuePropertyInfo()
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "datetime"
            End With
            sch.Add(changedOnInfo)

            ' ConcurrencyId uses the same 0 to 999999999999 range as ProductId but has no key
            ' position and is not required.
            Dim concurrencyIdInfo As New LongValuePropertyInfo()
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .TypeRef = "CONCURRENCY_ID"
            End With
            sch.Add(concurrencyIdInfo)

            ' Code properties are typed as AppCode and resolved as reference lists narrowed by
            ' their Subsystem and Type parameters; ShipViaCode is the second key part.
            Dim shipViaCodeInfo As New CodePropertyInfo()
            With shipViaCodeInfo
                .Name = "ShipViaCode"
                .ColumnName = "SHIP_VIA_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceList
                .Type = GetType(AppCode)
                .Caption = "Ship-Via"
                .Description = "This code property displays the Ship Via code."
                .KeyPosition = 2
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
            End With
            sch.Add(shipViaCodeInfo)

            ' ShippingCalculationCode is required but not keyed, and it is one of the two columns
            ' that link to the simple-details list further down.
            Dim shippingCalculationCodeInfo As New CodePropertyInfo()
            With shippingCalculationCodeInfo
                .Name = "ShippingCalculationCode"
                .ColumnName = "SHIPPING_CALCULATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceList
                .Type = GetType(AppCode)
                .Caption = "Calculation Method"
                .Description = "This code property displays the Shipping Calculation code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "SHIPPING_CALCULATION", False))
            End With
            sch.Add(shippingCalculationCodeInfo)

            ' DomesticOrForeign completes the key at position 4; its lookup Type is SHIPPING_RATE
            ' rather than a name matching the property, and its default is False.
            Dim domesticOrForeignInfo As New CodePropertyInfo()
            With domesticOrForeignInfo
                .Name = "DomesticOrForeign"
                .ColumnName = "DOMESTIC_FOREIGN_FLAG"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceList
                .Type = GetType(AppCode)
                .Caption = "Domestic or Foreign"
                .Description = "This code property displays the Domestic or Foreign code."
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "SHIPPING_RATE", False))
                .DefaultValue = False
            End With
            sch.Add(domesticOrForeignInfo)

            ' Product is an association that allows from 0 to 1 occurrences in IProducts, linked
            ' by matching ProductId on both sides; it sets no ColumnName, since the link comes
            ' from the relationship pair.
            Dim productInfo As New ListPropertyInfo()
            With productInfo
                .Name = "Product"
                .Type = GetType(API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Product"
                .Description = "This list property displays the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
            End With
            sch.Add(productInfo)

            ' Shipping schedules link through ShipViaCode alone, so ProductId and the dates play
            ' no part in that match; MaxOccurs here is 0, unlike the 1 used for Product.
            Dim shippingScheduleInfo As New ListPropertyInfo()
            With shippingScheduleInfo
                .Name = "ShippingScheduleInfo"
                .Type = GetType(API.OrderInfo.IOrderShippingSchedules)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ShippingScheduleInfo"
                .Description = "This list property displays information about the shipping schedule."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderShippingSchedules)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ShipViaCode", "ShipViaCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
            End With
            sch.Add(shippingScheduleInfo)

            ' Simple shipping details link through two column pairs, ShipViaCode and
            ' ShippingCalculationCode, rather than the single pair used for schedules.
            Dim shippingSimpleDetailsInfo As New ListPropertyInfo()
            With shippingSimpleDetailsInfo
                .Name = "ShippingSimpleDetailsInfo"
                .Type = GetType(API.OrderInfo.IOrderShippingSimpleDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ShippingSimpleDetailsInfo"
                .Description = "This list property displays information about the shipping simple details."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderShippingSimpleDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ShipViaCode", "ShipViaCode", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("ShippingCalculationCode", "ShippingCalculationCode", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
            End With
            sch.Add(shippingSimpleDetailsInfo)

            ' The last three properties set no ColumnName and are described as transient, so they
            ' are not mapped to PRODUCT_SHIPPING columns.
            Dim isBeginDateValidInfo As New BooleanValuePropertyInfo()
            With isBeginDateValidInfo
                .Name = "IsBeginDateValid"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "IsBeginDateValid"
                .Description = "This transient property is TRUE if the begin date has been validated."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
            End With
            sch.Add(isBeginDateValidInfo)

            Dim subsystemInfo As New StringValuePropertyInfo()
            With subsystemInfo
                .Name = "Subsystem"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subsystem"
                .Description = "This transient property displays the subsystem."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
            End With
            sch.Add(subsystemInfo)

            ' IsKeyValid starts as True through its DefaultValue, whereas IsBeginDateValid
            ' declares no default.
            Dim isKeyValidInfo As New BooleanValuePropertyInfo()
            With isKeyValidInfo
                .Name = "IsKeyValid"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Key Valid"
                .Description = "This transient property is TRUE if the key has been validated."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnlyType
                .DefaultValue = True
            End With
            sch.Add(isKeyValidInfo)

            ' Adding the finished schema to Schemas is the step that attaches all the definitions
            ' above to this collection; without it they are built and then dropped.
            Me.Schemas.Add(sch)

        End Sub

        ''' <summary>
        ''' Returns descriptors for the item type rather than for this collection, so bound lists
        ''' show shipping record properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The item type is resolved the same way InitializeClass resolves it, which keeps
            ' these descriptors in step with App's interface mapping.
            Dim apiType As Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductShipping))
            ' With Static and FlattenHierarchy, a public shared PropertyDescriptors declared on a
            ' base class of the item type is found as well.
            Dim pdInfo As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, reflection-based descriptors from
            ' TypeDescriptor are the fallback.
            If pdInfo Is Nothing Then
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' A found method is invoked as shared, with no target and no arguments, and its
                ' result is cast to PropertyDescriptorCollection.
                Return CType(pdInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function
#End Region

    End Class

End Namespace
