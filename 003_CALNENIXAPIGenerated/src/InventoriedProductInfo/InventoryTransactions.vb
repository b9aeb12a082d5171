' Describes and manages a list of inventory transaction records kept in the INV_TXN table. The
' class wraps BusinessObjectCollection, adds typed accessors and declares a schema of column
' mappings, value limits and related lookups. InitializeClass fixes the list's name, namespace and
' list and item interfaces, and resolves their types. InitializeSchema reads _ListInterface to
' name the schema, so that field must be set first. Fill(number) resets the shared Filter, adds
' one criterion and hands loading to the base Fill, while the shared PropertyDescriptors function
' gives binding code the item's descriptors without an instance.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.Concurrent
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports OFSI = CALNENIX.API.OrganizationalFramework
Imports UMSI = CALNENIX.API.UserManagement
Imports ICBSI = CALNENIX.API.IndustryChoiceBackorderInfo
Imports IFSI = CALNENIX.API.IndustryChoiceForwardInfo
Imports CISI = CALNENIX.API.CustomerInfo
Imports ONSI = CALNENIX.API.OrderInfo
Imports OPSI = CALNENIX.API.OrderProductInfo
Imports PISI = CALNENIX.API.ProductInfo
Imports CASI = CALNENIX.API.Catalogs
Imports AMSI = CALNENIX.API.AdjustmentInfo
Imports IPSI = CALNENIX.API.InventoriedProductInfo
Imports RASI = CALNENIX.API.RebateAgreementInfo
Imports CALNENIX.API.InventoriedProductInfo


Namespace InventoriedProductInfo
''' <summary>
''' Typed collection of inventory transaction items whose members mostly cast between the base
''' collection's objects and IPSI.IInventoryTransaction and pass the work on to
''' BusinessObjectCollection. The attributes mark it serializable and bindable as a list, which is
''' why the serialization constructor below is kept.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of InventoryTransaction objects.")> _
Public Class InventoryTransactions
    Inherits BusinessObjectCollection

    Implements IPSI.IInventoryTransactions


''' <summary>
''' Parameterless constructor; all setup is left to the base class.
''' </summary>
Public Sub New()
        MyBase.new()
End Sub
''' <summary>
''' Scopes the collection to an organization and org unit by passing both IDs to the base
''' constructor; nothing is checked here, so empty or Nothing IDs reach the base as given.
''' </summary>
Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
End Sub
   
    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Creates a new instance of the InventoryTransactions class, with the given name.
    ' </summary>
    ' <param name="Name"></param>
    ' <remarks></remarks>
    ' --------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        ' Name and parent go to the base unchanged; InitializeClass replaces an empty Name with
        ' the class name, so a caller-supplied name is kept.
        MyBase.new(Name, ParentObject)

    End Sub


    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Constructor with serialization parameters.
    ' </summary>
    ' <param name="info"></param>
    ' <param name="context"></param>
    ' --------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' Rebuilds the collection from serialized data by handing info and context to the matching
        ' base constructor; the formatter looks this signature up by reflection, so removing it
        ' breaks deserialization when the base serializes through ISerializable.
        MyBase.New(info, context)

    End Sub


    ''' <summary>
    ''' Sets the identity data that the rest of the class relies on: the default name, the namespace
    ''' value and the list and item interfaces with their resolved types. InitializeSchema reads
    ''' _ListInterface, and PropertyDescriptors repeats the same interface-to-type lookup on its own
    ''' for the item interface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' If the name is not set, use the class name
        If (Me.Name.Length = 0) Then
            ' Only an empty name is replaced. Name.Length raises NullReferenceException when Name
            ' is Nothing, so the base must supply at least an empty string before this runs.
            Me.Name = "InventoryTransactions"
        End If

        ' Tags the collection with the InventoriedProductInfo member of NamespaceEnum.
        Me.CALNENIXNamespace = NamespaceEnum.InventoriedProductInfo

        ' The list interface and item interface are set in pairs with their resolved types, so
        ' changing an interface here also changes what is stored in _ListType or _ItemType.
        Me._ListInterface = GetType(IPSI.IInventoryTransactions)
        ' App.GetAPITypeForInterface turns the interface into a Type, which is stored next to the
        ' interface for later use by the base collection.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IPSI.IInventoryTransaction)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Get method for the Item property.  Returns the item at the given position
    '   in the list.  Returns nothing if the index is invalid.
    ' </summary>
    ' <param name="nIndex">Integer containing the index of the item to get.</param>
    ' --------------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IPSI.IInventoryTransaction Implements IPSI.IInventoryTransactions.Item
        Get
            ' Bounds are checked before reading, so a bad index yields Nothing rather than an
            ' exception: with 3 items, indexes 0 to 2 return items while -1 or 3 return Nothing.
            ' The non-short-circuit And evaluates both comparisons, which has no effect here
            ' because neither has side effects.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                ' The base returns an untyped item; CType exposes it through the item interface
                ' and raises InvalidCastException if an item of another type was stored.
                Return CType(MyBase.Item(nIndex), IPSI.IInventoryTransaction)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Clears the collection's contents then populates based on the parameters provided.
    ' </summary>
    ' <param name="InventoryTransactionNumber"></param>
    ' --------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal InventoryTransactionNumber As Long) Implements IPSI.IInventoryTransactions.Fill


        ' The Filter belongs to the collection and outlives each call, so it is reset first;
        ' otherwise criteria left by an earlier fill would be combined with the new one.
        Me.Filter.Reset()
        ' InventoryTransactionNumber is the schema's only key, at position 1, so this single
        ' criterion targets one transaction number.
        Me.Filter.Add("InventoryTransactionNumber", InventoryTransactionNumber)
        ' Loading is delegated to the parameterless Fill, which is called only after the filter
        ' holds this one criterion.
        Me.Fill()

    End Sub

    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Add method for the collection class. Provides a type-safe mechanism to add items
    '   to the collection.
    ' </summary>
    ' <param name="Item">The object to add to the collection.</param>
    ' <remarks></remarks>
    ' --------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Item As IPSI.IInventoryTransaction) As Integer Implements IPSI.IInventoryTransactions.Add

        ' The typed parameter keeps other item types out at compile time; the base Add does the
        ' storing.
        MyBase.Add(Item)

        ' The index is worked out after the add as Count - 1, which is the new item's position
        ' when the base appends at the end: adding to a list of 4 items gives Count 5 and returns
        ' 4.
        Return Me.Count - 1

    End Function


    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Add a new child to this list.
    ' </summary>
    ' <returns></returns>
    ' --------------------------------------------------------------------------------
    Public Overloads Function AddNew() As IPSI.IInventoryTransaction Implements IPSI.IInventoryTransactions.AddNew

        ' The base creates the child; the cast exposes it through the item interface and raises
        ' InvalidCastException if the base produced another type.
        Return CType(MyBase.AddNew(), IPSI.IInventoryTransaction)

    End Function


    ''' <summary>
    ''' Builds a new item through BaseCreateNew instead of AddNew and marks it as new itself before
    ''' returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As IPSI.IInventoryTransaction Implements IPSI.IInventoryTransactions.CreateNew

        ' BaseCreateNew hands back an IBusinessObject, so the flag can be set on that view before
        ' the cast to the item interface.
        Dim ni As IBusinessObject = MyBase.BaseCreateNew()
        ' The new-object flag is set here rather than left to the base, so callers always receive
        ' an item already flagged as new.
        ni.IsNewObjectFlag = True

        Return CType(ni, IPSI.IInventoryTransaction)

    End Function

    ' --------------------------------------------------------------------------------
    ' <summary>
    '   Remove method for the collection class. Provides a type-safe mechanism to remove 
    '   items from the collection.
    ' </summary>
    ' <param name="Item">The object to remove from the collection.</param>
    ' <remarks></remarks>
    ' --------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As IPSI.IInventoryTransaction) Implements IPSI.IInventoryTransactions.Remove

        ' Removal is delegated to the base; the typed signature only narrows what callers may
        ' pass.
        MyBase.Remove(Item)

    End Sub


        ''' <summary>
        ''' Builds one ISchema for the list: table name, object type and one PropertyInfo per field
        ''' giving column, .NET type, caption, limits, required flag and access. Every block follows
        ''' one pattern: create the matching PropertyInfo subclass, fill it inside With, then s.Add
        ''' it, and the order of the s.Add calls is the order properties enter the schema. The
        ''' schema is registered only by the last line, so an exception part way through leaves none
        ''' of it registered.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()


            ' s and pi are reused across all properties; each block assigns a fresh instance to pi
            ' before filling it, so no setting carries over from the previous block.
            Dim s As ISchema
            Dim pi As PropertyInfo

            s = New Schema
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass; if it is Nothing this line raises
            ' NullReferenceException.
            s.Name = Me._ListInterface.FullName
            s.ItemCaption = "Inventory Transaction"

            ' Get the schema definaton from the database schema, and save a copy here to load on the client.
            s.TableName = "INV_TXN"
            ' The source is declared as a table, matching the INV_TXN table name above.
            s.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' With works on the ValuePropertyInfo view of pi, so settings found only on the
            ' subclass, such as MinValue and MaxValue, need a cast back to LongValuePropertyInfo
            ' inside the block.
            pi = New LongValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "InventoryTransactionNumber"
                .ColumnName = "INV_TXN_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Inventory Txn Number"
                .Description = "This value property displays the inventory transaction number."
                .IsValueType = True
                ' The key is autonumbered and read-only, so callers do not supply it; KeyPosition
                ' 1 is the only key position set in this schema.
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                ' Twelve digits either side of zero are allowed, -999999999999 to 999999999999;
                ' ProductId below uses the same upper bound but starts at 0.
                CType(pi, LongValuePropertyInfo).MinValue = -999999999999L
                CType(pi, LongValuePropertyInfo).MaxValue = 999999999999L
                ' Every property in this schema, including the key, is given the ReadOnly access
                ' modifier.
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(pi)

            pi = New LongValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' Product IDs have a floor of 0, so negative values fall outside the permitted
                ' range, unlike the transaction number.
                CType(pi, LongValuePropertyInfo).MinValue = 0L
                CType(pi, LongValuePropertyInfo).MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(pi)

            ' ParentProduct and ProductCode both use the PRODUCT_CODE type reference and a
            ' 24-character limit, and both are required.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .IsRequired = True
                CType(pi, StringValuePropertyInfo).MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .IsRequired = True
                CType(pi, StringValuePropertyInfo).MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
                ' ProductCode is one of three properties flagged for advanced search, together
                ' with OrderNumber and OrderLineNumber.
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)

            ' Date properties set no minimum or maximum; only the required flag and type reference
            ' limit them.
            pi = New DateValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "TransactionDate"
                .ColumnName = "TXN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Txn Date"
                .Description = "This value property displays the transaction date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "VendorMasterCustomer"
                .ColumnName = "VENDOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Vendor ID"
                .Description = "This value property displays the vendor's customer ID."
                .IsValueType = True
                ' The maximum length is not fixed in code but read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength each time the schema is built,
                ' so it follows that runtime setting.
                CType(pi, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                ' Vendor IDs are kept upper case, and any padding is added on the left with '0'
                ' and no prefix text.
                CType(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
                CType(pi, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.LeftDirection
                CType(pi, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(pi, StringValuePropertyInfo).PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(pi)

            ' VendorSubCustomer is an Integer limited to -999 to 999; together with
            ' VendorMasterCustomer it forms the two-part link used by VendorInfo below.
            pi = New IntegerValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "VendorSubCustomer"
                .ColumnName = "VENDOR_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub ID"
                .Description = "This value property displays the vendor's subcustomer ID."
                .IsValueType = True
                CType(pi, IntegerValuePropertyInfo).MinValue = -999
                CType(pi, IntegerValuePropertyInfo).MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(pi)

            ' Vendor reference and PO number are optional text of up to 20 characters each;
            ' neither sets IsRequired.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "VendorReferenceNumber"
                .ColumnName = "VENDOR_REFERENCE_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Vendor Ref"
                .Description = "This value property displays the vendor reference number."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "PONumber"
                .ColumnName = "PO_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "PO Number"
                .Description = "This value property displays the PO number."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                ' Order numbers are limited to 10 characters and padded on the left with '0', with
                ' PaddingPrefix set to "1"; the padding is carried out by whatever applies
                ' StringValuePropertyInfo rules, not in this method.
                CType(pi, StringValuePropertyInfo).MaxLength = 10
                CType(pi, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.LeftDirection
                CType(pi, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(pi, StringValuePropertyInfo).PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.ReadOnly
                ' OrderNumber and OrderLineNumber together form the key pair that OrderLineInfo
                ' uses below.
                .TypeRef = "ORDER_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)

            ' The quantity range is signed, from -9999999999 to 9999999999, so a transaction can
            ' carry a negative quantity; it is ten digits, narrower than the twelve-digit ID
            ' range.
            pi = New LongValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "TransactionQuantity"
                .ColumnName = "TXN_QTY"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Txn Quantity"
                .Description = "This value property displays the transaction quantity."
                .IsValueType = True
                .IsRequired = True
                CType(pi, LongValuePropertyInfo).MinValue = -9999999999L
                CType(pi, LongValuePropertyInfo).MaxValue = 9999999999L
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "QUANTITY"
            End With
            s.Add(pi)

            ' Unit cost allows ten whole digits and two decimals, -9999999999.99 to 9999999999.99,
            ' the same limits and PRICE type reference used by both average-cost properties.
            pi = New DecimalValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "UnitCost"
                .ColumnName = "UNIT_COST"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Unit Cost"
                .Description = "This value property displays the cost per unit."
                .IsValueType = True
                .IsRequired = True
                CType(pi, DecimalValuePropertyInfo).MinValue = -9999999999.99D
                CType(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRICE"
            End With
            s.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "TotalCost"
                .ColumnName = "TOTAL_COST"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Total Cost"
                .Description = "This value property displays the total cost."
                .IsValueType = True
                .IsRequired = True
                ' Total cost allows thirteen whole digits, three more than UnitCost, and uses the
                ' AMOUNT type reference instead of PRICE.
                CType(pi, DecimalValuePropertyInfo).MinValue = -9999999999999.99D
                CType(pi, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With
            s.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "CurrentAverageCost"
                .ColumnName = "CURRENT_AVERAGE_COST"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Current Average Cost"
                .Description = "This value property displays the current average cost."
                .IsValueType = True
                .IsRequired = True
                CType(pi, DecimalValuePropertyInfo).MinValue = -9999999999.99D
                CType(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRICE"
            End With
            s.Add(pi)

            ' Same signed ten-digit range and QUANTITY type reference as TransactionQuantity.
            pi = New LongValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "CurrentTotalInventoryQuantity"
                .ColumnName = "CURRENT_TOTAL_INVENTORY_QTY"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Current Total Inventory"
                .Description = "This value property displays the current total inventory quantity."
                .IsValueType = True
                .IsRequired = True
                CType(pi, LongValuePropertyInfo).MinValue = -9999999999L
                CType(pi, LongValuePropertyInfo).MaxValue = 9999999999L
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "QUANTITY"
            End With
            s.Add(pi)

            ' NewAverageCost sits alongside CurrentAverageCost with identical limits, and both are
            ' required.
            pi = New DecimalValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "NewAverageCost"
                .ColumnName = "NEW_AVERAGE_COST"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "New Average Cost"
                .Description = "This value property displays the new average cost."
                .IsValueType = True
                .IsRequired = True
                CType(pi, DecimalValuePropertyInfo).MinValue = -9999999999.99D
                CType(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRICE"
            End With
            s.Add(pi)

            ' Comments are optional and capped at 500 characters.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 500
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(pi)

            ' Organization and org unit IDs are limited to 8 upper-case characters with the ORG
            ' type reference, and neither is marked required in the schema.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 8
                CType(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 8
                CType(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            s.Add(pi)

            ' AddedBy is required while ChangedBy is not, and neither AddedOn nor ChangedOn is
            ' required.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                CType(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(pi)

            pi = New DateValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                CType(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(pi)

            pi = New DateValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(pi)

            ' The concurrency ID runs from 0 to 999999999999; here it is only described as a plain
            ' data value, and nothing in this file compares it.
            pi = New LongValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                CType(pi, LongValuePropertyInfo).MinValue = 0L
                CType(pi, LongValuePropertyInfo).MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(pi)

            ' Order line numbers are limited to 0 through 999.
            pi = New IntegerValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                CType(pi, IntegerValuePropertyInfo).MinValue = 0
                CType(pi, IntegerValuePropertyInfo).MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)

            ' BinLocation and WarehouseId are required but set no MaxLength, unlike the other
            ' string properties; they supply the keys for WarehouseInfo and BinLocationInfo below.
            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "BinLocation"
                .ColumnName = "BIN_LOCATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Bin Location"
                .Description = "This value property displays the bin location."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "WarehouseId"
                .ColumnName = "WAREHOUSE_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Warehouse"
                .Description = "This value property displays the warehouse ID."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(pi)

            ' Code properties hold an AppCode instead of a plain value and carry Subsystem and
            ' Type parameters; the three code properties here share Subsystem "INV" and differ in
            ' Type.
            pi = New CodePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "TransactionTypeCode"
                .ColumnName = "TXN_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Txn Type"
                .Description = "This code property displays the Transaction Type code."
                ' TransactionTypeCode is the only one of the three code properties marked
                ' required.
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "INV", False))
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "TXN_TYPE", False))
            End With
            s.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "AdjustmentCode"
                .ColumnName = "ADJUSTMENT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Adjustment Code"
                .Description = "This code property displays the Adjustment code."
                .AccessModifier = AccessModifiers.ReadOnly
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "INV", False))
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "ADJUSTMENT", False))
            End With
            s.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, ValuePropertyInfo)
                .Name = "ShipViaCode"
                .ColumnName = "SHIP_VIA_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Ship-Via"
                .Description = "This code property displays the Ship Via code."
                .AccessModifier = AccessModifiers.ReadOnly
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "INV", False))
                CType(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
            End With
            s.Add(pi)


            ' List properties link each transaction to related objects: MinOccurs 0 and MaxOccurs
            ' 1 allow zero or one related item, and each RelationshipPair maps a field on this
            ' item to a field on the target with ParentToChild propagation.
            pi = New ListPropertyInfo
            With CType(pi, PropertyInfo)
                .Name = "WarehouseInfo"
                .Type = GetType(PISI.IProductWarehouse)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Warehouse Information"
                .Description = "This list property displays information about the warehouse."
                .IsValueType = False
                CType(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(PISI.IProductWarehouses)
                CType(pi, ListPropertyInfo).Relationship.MinOccurs = 0
                CType(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
                ' A single pair joins on WarehouseId, which has the same name on both sides.
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("WarehouseId", "WarehouseId", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(pi)


            ' Bin information uses two pairs, so a related bin has to match both WarehouseId and
            ' BinLocation.
            pi = New ListPropertyInfo
            With CType(pi, PropertyInfo)
                .Name = "BinLocationInfo"
                .Type = GetType(PISI.IProductWarehouseBin)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Warehouse Bin Location Information"
                .Description = "This list property displays information about the warehouse bin location."
                .IsValueType = False
                CType(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(PISI.IProductWarehouseBins)
                CType(pi, ListPropertyInfo).Relationship.MinOccurs = 0
                CType(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("WarehouseId", "WarehouseId", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("BinLocation", "BinLocation", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(pi)

            ' The vendor link maps fields with different names, VendorMasterCustomer to
            ' MasterCustomerId and VendorSubCustomer to SubCustomerId, so renaming a field on
            ' either side breaks the link.
            pi = New ListPropertyInfo
            With CType(pi, PropertyInfo)
                .Name = "VendorInfo"
                .Type = GetType(CISI.ICustomer)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Vendor Information"
                .Description = "This list property displays information about the vendor."
                .IsValueType = False
                CType(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(CISI.ICustomers)
                CType(pi, ListPropertyInfo).Relationship.MinOccurs = 0
                CType(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("VendorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("VendorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(pi)

            ' Product information is joined on ProductId alone.
            pi = New ListPropertyInfo
            With CType(pi, PropertyInfo)
                .Name = "ProductInfo"
                .Type = GetType(PISI.IProduct)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Product Information"
                .Description = "This list property displays information about the product."
                .IsValueType = False
                CType(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(PISI.IProducts)
                CType(pi, ListPropertyInfo).Relationship.MinOccurs = 0
                CType(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(pi)

            ' The order line is matched on both OrderNumber and OrderLineNumber, the pair that
            ' appears as separate properties above.
            pi = New ListPropertyInfo
            With CType(pi, PropertyInfo)
                .Name = "OrderLineInfo"
                .Type = GetType(ONSI.IOrderDetail)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Order Line Information"
                .Description = "This list property displays information about the order line."
                .IsValueType = False
                CType(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(ONSI.IOrderDetails)
                CType(pi, ListPropertyInfo).Relationship.MinOccurs = 0
                CType(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.ParentToChild))
                CType(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(pi)

            'Transient Properties
            pi = New LongValuePropertyInfo
            ' This property has no ColumnName, unlike every value and code property above, so it
            ' is not mapped to an INV_TXN column; its DefaultValue of 0 is set here instead.
            With CType(pi, ValuePropertyInfo)
                .Name = "NewTotalInventoryQuantity"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "New Total Inventory Quantity"
                .Description = "This transient property displays the new total inventory quantity."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                CType(pi, LongValuePropertyInfo).DefaultValue = 0
            End With
            s.Add(pi)

            ' Registers the finished schema with the collection; until this line none of the
            ' properties above can be reached through Schemas.
            Me.Schemas.Add(s)

        End Sub
        ''' <summary>
        ''' Shared, so it runs without an instance: it resolves the concrete item type for
        ''' IPSI.IInventoryTransaction and prefers that type's own static PropertyDescriptors
        ''' method, falling back to TypeDescriptor.GetProperties when there is none.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim miMeth As Reflection.MethodInfo = Nothing
            Dim oType As Type = Nothing

            oType = App.GetAPITypeForInterface(GetType(IPSI.IInventoryTransaction))
            ' The flags find a public static method declared on the type or inherited from a base
            ' type through FlattenHierarchy; since no parameter types are given, GetMethod raises
            ' AmbiguousMatchException if more than one overload of this name is found.
            miMeth = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            ' Without a matching method, the descriptors come from standard component-model
            ' reflection over the resolved type.
            If (miMeth Is Nothing) Then
                Return TypeDescriptor.GetProperties(oType)
            Else
                ' Invoke(Nothing, Nothing) calls the static method with no target and no
                ' arguments; the cast raises InvalidCastException if it returns anything other
                ' than a PropertyDescriptorCollection.
                Return CType(miMeth.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function


    End Class
End Namespace
