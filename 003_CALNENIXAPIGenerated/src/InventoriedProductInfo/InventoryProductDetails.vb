' Defines a bindable, serializable collection of inventory product detail records, each keyed by
' product, warehouse and bin location. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then
' describes the INV_PRODUCT_DETAIL table column by column, plus three related lists and five
' properties that map to no column. The Fill overload narrows the query by the three key fields
' before handing over to the parameterless base Fill. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap the base collection so callers work with IInventoryProductDetail rather than
' the general business object interface.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace InventoriedProductInfo

  ''' <summary>
  ''' Bindable and ListBindable mark the collection for data binding. Serializable, together with
  ''' the constructor that takes SerializationInfo, lets the runtime rebuild instances during
  ''' serialization.
  ''' </summary>
  <Serializable(), Bindable(True), ListBindable(True)>
  <Description("A collection of InventoryProductDetail objects.")>
  Public Class InventoryProductDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails


    ''' <summary>
    ''' The implicit MyBase.New() call leaves all initialisation to the base class's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Forwards the organization and org unit IDs to the base unchanged. The schema's
    ''' OrganizationId and OrganizationUnitId columns take at most 8 characters and are uppercased.
    ''' </summary>
    Public Sub New(Byval OrgId as String, Byval OrgUnitId as String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Forwards a collection name and an owning business object to the base. InitializeClass only
    ''' replaces the name when it is empty, so a nonempty name reaching Me.Name is kept.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the signature the .NET runtime looks for when deserializing an ISerializable object.
    ''' Restoring state is delegated entirely to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the identity of the collection: its default name, its namespace, and the
    ''' interface/concrete type pairs for the list and its items. InitializeSchema reads
    ''' _ListInterface, so this must have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A nonempty name is left as is; only an empty one is replaced with the class name.
      If Me.Name.Length = 0 Then
        Me.Name = "InventoryProductDetails"
      End If

      Me.CALNENIXNamespace = NamespaceEnum.InventoriedProductInfo
      ' Each concrete type is looked up from the interface field assigned on the line just above
      ' it. Each interface must therefore be set before its GetAPITypeForInterface call, or the
      ' lookup would receive Nothing or an earlier value.
      _ListInterface = GetType(CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed indexer required by IInventoryProductDetails. It returns Nothing for an out-of-range
    ''' index instead of throwing.
    ''' </summary>
    Public ReadOnly Property Item(Byval nIndex as Integer) As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail Implements CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails.Item
      Get
        ' Not binds tighter than And, so this reads (nIndex >= 0) And (nIndex < Count). With 3
        ' items, index 2 returns the third item, while index 3 or -1 falls through to Nothing.
        ' Both comparisons are evaluated, which is harmless here.
        If Not (nIndex < 0) And (nIndex < Me.Items.Count) Then
          Return MyBase.Item(nIndex)
        End If

        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Loads the collection for one product, warehouse and bin location. These are the three fields
    ''' the schema marks as key positions 1, 2 and 3, so the filter addresses a single key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId as Long, Byval WarehouseId as String, Byval BinLocation as String)
      ' Reset comes first so that criteria left in Me.Filter by an earlier call do not accumulate
      ' with these three.
      Me.Filter.Reset
      Me.Filter.Add("ProductId", ProductId)
      Me.Filter.Add("WarehouseId", WarehouseId)
      Me.Filter.Add("BinLocation", BinLocation)
      ' The filter must be complete before this parameterless Fill runs, because the three Add
      ' calls are the only way this overload passes its arguments on.
      Me.Fill
    End Sub

    ''' <summary>
    ''' Typed wrapper over the base Add. It returns the position of the item by reading Count after
    ''' the base Add.
    ''' </summary>
    Public Overloads Function Add(byVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail) as Integer
       MyBase.Add(Item)
       ' Count - 1 is the last index. If the collection held 2 items before the call, Count
       ' becomes 3 and the method returns 2.
       Return me.Count - 1
    End Function

    ''' <summary>
    ''' Delegates to BindingList(Of IBusinessObject).AddNew, which creates an item and adds it to
    ''' the list. The cast only succeeds if the base collection derives from that BindingList type;
    ''' otherwise an InvalidCastException is thrown.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
      Return CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew()
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and flags it as new before returning it typed as
    ''' IInventoryProductDetail.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail Implements CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails.CreateNew
      Dim innerObj As CALNENIX.API.Core.IBusinessObject

      innerObj = MyBase.BaseCreateNew()
      ' The flag is set here, on every object this method returns, so callers receive an item
      ' already marked as new.
      innerObj.IsNewObjectFlag = True

      Return innerObj
    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(byVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail)
       MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: the table mapping, each column's type,
    ''' caption, limits and defaults, the three key fields, the related lists and the properties
    ''' that have no column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema

      Schema = New Schema

      ' The schema name comes from _ListInterface, which InitializeClass assigns. If that has not
      ' run, the field is Nothing and reading FullName throws.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Inventory Product Detail"
      Schema.TableName = "INV_PRODUCT_DETAIL"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      
      ' One local per schema property. Declaration order does not matter; the schema receives
      ' properties in the order of the Schema.Add calls below.
      Dim p_activeFlag as CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim p_addedBy as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_addedOn as CALNENIX.API.Core.DateValuePropertyInfo
      Dim p_adjustedQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_availableQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_backorderedQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_backorderDate as CALNENIX.API.Core.DateValuePropertyInfo
      Dim p_binLocation as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_changedBy as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_changedOn as CALNENIX.API.Core.DateValuePropertyInfo
      Dim p_committedQtyWithNoPackingSlip as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_committedQtyWithPackingSlip as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_concurrencyId as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_includeOnPackingSlipFlag as CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim p_onBooksQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_onShelfQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_organizationId as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_organizationUnitId as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_priorityseq as CALNENIX.API.Core.IntegerValuePropertyInfo
      Dim p_productId as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_shippedNumberInventoryQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_warehouseId as CALNENIX.API.Core.StringValuePropertyInfo
      Dim p_Transactions as CALNENIX.API.Core.ListPropertyInfo
      Dim p_BinLocationInfo as CALNENIX.API.Core.ListPropertyInfo
      Dim p_WarehouseInfo as CALNENIX.API.Core.ListPropertyInfo
      Dim p_CanSkipUpdateCheck as CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim p_WarehouseList as CALNENIX.API.Core.ObjectValuePropertyInfo
      Dim p_TotalCommitted as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_NetAvailableQuantity as CALNENIX.API.Core.LongValuePropertyInfo
      Dim p_OrganizationInfo as CALNENIX.API.Core.ObjectValuePropertyInfo


      p_productId = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_productId
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        ' ProductId is the first of three key positions; WarehouseId is second and BinLocation
        ' third.
        .KeyPosition = 1
        .MinValue = CType(0,Int64)
        ' ProductId is limited to 0 through 999999999999, that is twelve nines, held as Int64
        ' because the upper bound exceeds the Integer range.
        .MaxValue = CType(999999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(p_productId)

      p_priorityseq = new CALNENIX.API.Core.IntegerValuePropertyInfo
      with p_priorityseq
        .Name = "PrioritySeq"
        .ColumnName = "PRIORITY_SEQ"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fulfillment Priority"
        .Description = "This value property displays the fulfillment proirity."
        .IsValueType = True
        .IsRequired = True
        ' A new row defaults to priority 1 within the allowed range 0 to 999.
        .DefaultValue = CType(1,Integer)
        .MinValue = CType(0,Integer)
        .MaxValue = CType(999,Integer)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SORT_ORDER"
      End With
      Schema.Add(p_priorityseq)

      p_organizationId = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_organizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        ' Organization codes are capped at 8 characters and uppercased by the capitalization rule.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(p_organizationId)

      p_organizationUnitId = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_organizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(p_organizationUnitId)

      p_onBooksQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_onBooksQuantity
        .Name = "OnBooksQuantity"
        .ColumnName = "ON_BOOKS_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "On The Books"
        .Description = "This value property displays the inventory quantity on the books."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        ' Most quantity columns accept negative values down to -9999999999, so a quantity below
        ' zero is within range rather than a validation failure.
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_onBooksQuantity)

      p_shippedNumberInventoryQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_shippedNumberInventoryQuantity
        .Name = "ShippedNumberInventoryQuantity"
        .ColumnName = "SHIPPED_NO_INV_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Shipped"
        .Description = "This value property displays the quantity shipped."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_shippedNumberInventoryQuantity)

      p_onShelfQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_onShelfQuantity
        .Name = "OnShelfQuantity"
        .ColumnName = "ON_SHELF_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "On The Shelf"
        .Description = "This value property displays the quantity on the shelf."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_onShelfQuantity)

      p_committedQtyWithPackingSlip = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_committedQtyWithPackingSlip
        .Name = "CommittedQtyWithPackingSlip"
        .ColumnName = "COMMITTED_WPS_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Committed with Packing Slip"
        .Description = "This value property displays the committed quantity that has a packing slip."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_committedQtyWithPackingSlip)

      p_committedQtyWithNoPackingSlip = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_committedQtyWithNoPackingSlip
        .Name = "CommittedQtyWithNoPackingSlip"
        .ColumnName = "COMMITTED_NOPS_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Committed with No Packing Slip"
        .Description = "This value property displays the committed quantity that does not have a packing slip."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_committedQtyWithNoPackingSlip)

      p_availableQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_availableQuantity
        .Name = "AvailableQuantity"
        .ColumnName = "AVAILABLE_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Available"
        .Description = "This value property displays the available quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_availableQuantity)

      p_backorderedQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_backorderedQuantity
        .Name = "BackorderedQuantity"
        .ColumnName = "BACKORDERED_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Back Order"
        .Description = "This value property displays the quantity on back order."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        ' BackorderedQuantity is the only quantity column here with a floor of 0; all the others
        ' allow negatives.
        .MinValue = CType(0,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_backorderedQuantity)

      p_adjustedQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_adjustedQuantity
        .Name = "AdjustedQuantity"
        .ColumnName = "ADJUSTED_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Adjusted"
        .Description = "This value property displays the adjusted quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = CType(0,Integer)
        .MinValue = CType(-9999999999,Int64)
        .MaxValue = CType(9999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "QUANTITY"
      End With
      Schema.Add(p_adjustedQuantity)

      p_backorderDate = new CALNENIX.API.Core.DateValuePropertyInfo
      with p_backorderDate
        .Name = "BackorderDate"
        .ColumnName = "BACKORDER_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Back Order Date"
        .Description = "This value property displays the backorder date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(p_backorderDate)

      p_addedBy = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_addedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required and capped at 20 uppercase characters, whereas ChangedBy below has
        ' the same cap but is not required.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(p_addedBy)

      p_addedOn = new CALNENIX.API.Core.DateValuePropertyInfo
      with p_addedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(p_addedOn)

      p_changedBy = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_changedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(p_changedBy)

      p_changedOn = new CALNENIX.API.Core.DateValuePropertyInfo
      with p_changedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(p_changedOn)

      p_concurrencyId = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_concurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' ConcurrencyId uses the same 0 to 999999999999 range as ProductId and has no default
        ' value.
        .MinValue = CType(0,Int64)
        .MaxValue = CType(999999999999,Int64)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(p_concurrencyId)

      p_activeFlag = new CALNENIX.API.Core.BooleanValuePropertyInfo
      with p_activeFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Active"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        ' CType(1, Boolean) converts the nonzero integer to True, so ActiveFlag defaults to True.
        .DefaultValue = CType(1,Boolean)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      Schema.Add(p_activeFlag)

      p_warehouseId = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_warehouseId
        .Name = "WarehouseId"
        .ColumnName = "WAREHOUSE_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Warehouse"
        .Description = "This value property displays the warehouse ID."
        .IsValueType = True
        .IsRequired = True
        ' IsReadOnly.OnUpdate fixes WarehouseId once a row exists. Changing it would change the
        ' key, so moving stock to another warehouse means a different row.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(p_warehouseId)

      p_binLocation = new CALNENIX.API.Core.StringValuePropertyInfo
      with p_binLocation
        .Name = "BinLocation"
        .ColumnName = "BIN_LOCATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Bin Location"
        .Description = "This value property displays the bin location."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        ' BinLocation is the third key part and, like WarehouseId, cannot be changed on update.
        .KeyPosition = 3
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(p_binLocation)

      p_includeOnPackingSlipFlag = new CALNENIX.API.Core.BooleanValuePropertyInfo
      with p_includeOnPackingSlipFlag
        .Name = "IncludeOnPackingSlipFlag"
        .ColumnName = "INCLUDE_ON_PACKING_SLIP_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Include on Packing Slip"
        .Description = ""
        .IsValueType = True
        ' IncludeOnPackingSlipFlag also defaults to True through the same Boolean conversion.
        .DefaultValue = CType(1,Boolean)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      Schema.Add(p_includeOnPackingSlipFlag)

      p_Transactions = new CALNENIX.API.Core.ListPropertyInfo
      with p_Transactions
      .Name = "Transactions"
      ' Both Type and TargetCollectionInterface name the transactions collection interface.
      .Type = GetType(CALNENIX.API.InventoriedProductInfo.IInventoryTransactions)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = ""
      .Description = "This list property displays all of the transactions. "
      .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.InventoriedProductInfo.IInventoryTransactions)
        .Relationship.MinOccurs = 0
        ' MinOccurs and MaxOccurs are both set to 0 here, whereas the two lookup relationships
        ' below use a MaxOccurs of 1.
        .Relationship.MaxOccurs = 0
        ' Links the transactions on all three key fields, ProductId, WarehouseId and BinLocation,
        ' each flagged UseForInsert. The relationship is a Composition, unlike the Child
        ' relationships that follow.
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("ProductId","ProductId",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("WarehouseId","WarehouseId",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("BinLocation","BinLocation",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
      .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_Transactions)

      p_BinLocationInfo = new CALNENIX.API.Core.ListPropertyInfo
      with p_BinLocationInfo
      .Name = "BinLocationInfo"
      ' Type names the single bin interface while the relationship targets the bins collection
      ' interface.
      .Type = GetType(CALNENIX.API.ProductInfo.IProductWarehouseBin)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Warehouse Bin Location Information"
      .Description = "This list property displays the warehouse bin location information."
      .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductWarehouseBins)
        .Relationship.MinOccurs = 0
        ' At most one bin record relates to a row. It is matched on WarehouseId and BinLocation
        ' only, so ProductId plays no part in the lookup.
        .Relationship.MaxOccurs = 1
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("WarehouseId","WarehouseId",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("BinLocation","BinLocation",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.RelationshipType = RelationshipTypeEnum.Child
      .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_BinLocationInfo)

      p_WarehouseInfo = new CALNENIX.API.Core.ListPropertyInfo
      with p_WarehouseInfo
      .Name = "WarehouseInfo"
      .Type = GetType(CALNENIX.API.ProductInfo.IProductWarehouse)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Warehouse Information"
      .Description = "This list property displays information about the warehouse."
      .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductWarehouses)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The warehouse lookup matches on WarehouseId alone, at most one record.
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("WarehouseId","WarehouseId",True,Enumerations.ValuePropogationFlags.UseForInsert))
        .Relationship.RelationshipType = RelationshipTypeEnum.Child
      .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_WarehouseInfo)

      ' No ColumnName is set, so CanSkipUpdateCheck maps to no table column; the same holds for
      ' the four properties after it.
      p_CanSkipUpdateCheck = new CALNENIX.API.Core.BooleanValuePropertyInfo
      with p_CanSkipUpdateCheck
        .Name = "CanSkipUpdateCheck"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "CanSkipUpdateCheck"
        .Description = "If this property is set to TRUE then inventory updates will be allowed."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_CanSkipUpdateCheck)

      ' Holds an ICodeList object rather than a scalar, which is why it uses
      ' ObjectValuePropertyInfo.
      p_WarehouseList = new CALNENIX.API.Core.ObjectValuePropertyInfo
      with p_WarehouseList
        .Name = "WarehouseList"
        .Type = GetType(CALNENIX.API.Core.ICodeList)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Warehouse List"
        .Description = "This transient property displays the warehouse list."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_WarehouseList)

      p_TotalCommitted = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_TotalCommitted
        ' TotalCommitted has no column, default or range limits.
        .Name = "TotalCommitted"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Total Committed"
        .Description = "This transient property displays the total inventory committed."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_TotalCommitted)

      p_NetAvailableQuantity = new CALNENIX.API.Core.LongValuePropertyInfo
      with p_NetAvailableQuantity
        ' NetAvailableQuantity has no column and defaults to 0.
        .Name = "NetAvailableQuantity"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Net Available Quantity"
        .Description = "This transient property displays the remaning avalable quantity after fulfill all backordered orders."
        .IsValueType = true
        .AccessModifier = AccessModifiers.ReadOnly
        .DefaultValue = CType(0,Integer)
      End With
      Schema.Add(p_NetAvailableQuantity)

      p_OrganizationInfo = new CALNENIX.API.Core.ObjectValuePropertyInfo
      with p_OrganizationInfo
        .Name = "OrganizationInfo"
        ' OrganizationInfo holds an IApplicationOrganizationUnit object and, like the other
        ' columnless properties, maps to no table column.
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "OrganizationInfo"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      Schema.Add(p_OrganizationInfo)

      ' Adds the finished schema on each call to InitializeSchema.
      Me.Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Shared helper that returns property descriptors for the concrete item type without needing a
    ''' collection instance. It prefers a public static PropertyDescriptors method on that type and
    ''' otherwise falls back to TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim itemType As System.Type
      Dim PDCMethod As System.Reflection.MethodInfo

      itemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail))
      ' FlattenHierarchy with Static lets GetMethod find a public static PropertyDescriptors
      ' method declared on a base class of the item type, not only on the type itself.
      PDCMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

      ' If no such method exists, the standard TypeDescriptor reflection over the item type
      ' supplies the descriptors instead.
      If PDCMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      Else
        ' Passing Nothing as the target is how a static method is invoked, and Nothing as the
        ' arguments means no parameters.
        Return PDCMethod.Invoke(Nothing, Nothing)
      End If
    End Function

    #Region " ICustomTypeDescriptor "

    #End Region
  End Class
  
End Namespace
