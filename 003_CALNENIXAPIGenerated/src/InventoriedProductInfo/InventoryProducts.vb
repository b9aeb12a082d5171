' Defines a strongly typed, bindable collection of inventory product business objects on top of
' BusinessObjectCollection, and the schema that maps each item to the INV_PRODUCT table.
' InitializeClass records the list and item interfaces and resolves their concrete classes through
' App.GetAPITypeForInterface. InitializeSchema then reads the list interface's full name to build
' one schema of column-backed values, code lookups, related lists linked on ProductId or the
' vendor key pair, and values with no column. Fill(ProductId) narrows the shared Filter before
' delegating to the base Fill. The typed Add, AddNew, CreateNew, Remove and Item members only cast
' between IBusinessObject and IInventoryProduct, and the shared PropertyDescriptors gives binding
' code descriptors for the resolved item type.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Enumerations

Namespace InventoriedProductInfo
    ''' <summary>
    ''' A collection of InventoryProduct objects.
    ''' </summary>
    <Serializable(), ListBindable(True), Description("A collection of InventoryProduct objects."), Bindable(True)>
    Public Class InventoryProducts
        Inherits BusinessObjectCollection
        Implements IInventoryProducts

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class and to the
        ''' InitializeClass and InitializeSchema overrides below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base; this
        ''' class keeps no copy of them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for a named collection with a parent object; InitializeClass only supplies
        ''' the default "InventoryProducts" when Name is empty, so a non-empty Name given here is
        ''' not replaced by that step.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: .NET serialization looks for this exact (SerializationInfo,
        ''' StreamingContext) signature when restoring an object with custom serialization, so
        ''' removing it would stop a serialized collection of this class from being restored; all
        ''' state handling is forwarded to the base.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, _
                               context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Sets the identity of the collection: its default name, its namespace enum, and the
        ''' interface/concrete-type pairs for the list and its items. InitializeSchema reads
        ''' _ListInterface.FullName, so _ListInterface has to be set here before any schema is
        ''' built, or that read fails with a null reference.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is defaulted; any name already assigned, for example by the
            ' (Name, ParentObject) constructor, is kept.
            If Name.Length = 0 Then Me.Name = "InventoryProducts"
            CALNENIXNamespace = NamespaceEnum.InventoriedProductInfo
            _ListInterface = GetType(API.InventoriedProductInfo.IInventoryProducts)
            ' The concrete list and item classes are looked up from the interfaces rather than
            ' hard-coded, so whatever class App.GetAPITypeForInterface maps each interface to is
            ' the one the collection works with.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.InventoriedProductInfo.IInventoryProduct)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Typed default indexer that shadows the base one. An index outside 0 to Count - 1 gives
        ''' Nothing instead of an exception: with three items, indexes -1 and 3 both return Nothing
        ''' and 2 returns the last item. Callers must therefore check for Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.InventoriedProductInfo.IInventoryProduct Implements API.InventoriedProductInfo.IInventoryProducts.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The stored object is cast to IInventoryProduct; an item that does not
                    ' implement that interface raises InvalidCastException here rather than
                    ' returning Nothing.
                    Return CType(MyBase.Item(nIndex), API.InventoriedProductInfo.IInventoryProduct)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the products for one product id by rewriting the shared Filter and then running
        ''' the parameterless Fill. Reset comes before Add so that the ProductId condition added
        ''' here is not combined with criteria left in Filter by an earlier call. After Fill(1001)
        ''' then Fill(2002), the second load is filtered on ProductId 2002 only. The name
        ''' "ProductId" must match the key property declared in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements API.InventoriedProductInfo.IInventoryProducts.Fill

            Filter.Reset()
            Filter.Add("ProductId", ProductId)
            ' The inherited parameterless Fill performs the load using the Filter prepared above.
            Fill()

        End Sub

        ''' <summary>
        ''' Typed Add that returns the new item's position as Count - 1 after the base Add, which is
        ''' the last index: adding to a collection of four gives Count 5 and a return value of 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As API.InventoriedProductInfo.IInventoryProduct) As Integer Implements API.InventoriedProductInfo.IInventoryProducts.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew; the base produces the object and this method only
        ''' casts it to IInventoryProduct.
        ''' </summary>
        Public Overloads Function AddNew() As API.InventoriedProductInfo.IInventoryProduct Implements API.InventoriedProductInfo.IInventoryProducts.AddNew
            Return CType(MyBase.AddNew(), API.InventoriedProductInfo.IInventoryProduct)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and sets its IsNewObjectFlag to True before returning
        ''' it as IInventoryProduct. AddNew does not set that flag in this class, so code that
        ''' relies on the flag should create objects through this method.
        ''' </summary>
        Public Overloads Function CreateNew() As API.InventoriedProductInfo.IInventoryProduct Implements API.InventoriedProductInfo.IInventoryProducts.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, API.InventoriedProductInfo.IInventoryProduct)
        End Function

        ''' <summary>
        ''' Typed Remove; the item is cast to IBusinessObject and removal is left entirely to the
        ''' base.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As API.InventoriedProductInfo.IInventoryProduct) Implements API.InventoriedProductInfo.IInventoryProducts.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
        Public Overridable Sub ResetTransactions() Implements IInventoryProducts.ResetTransactions
            Throw New NotImplementedException(" ResetTransactions is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub
        ''' <summary>
        ''' Builds the single schema for this collection and registers it at the end. Properties
        ''' with a ColumnName map to columns of INV_PRODUCT. Code properties add lookup parameters,
        ''' list properties describe related collections through Relationship, and the later entries
        ''' have no ColumnName at all. The few local variables are reused, but each block first
        ''' assigns a New instance, so configuring one entry never changes an entry that was already
        ''' added. A new block must follow the same pattern.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim NewSchema As ISchema = New Schema
            With NewSchema
                ' The schema is named after the list interface's full name, which depends on
                ' InitializeClass having set _ListInterface.
                .Name = _ListInterface.FullName
                .ItemCaption = "Inventory Product"
                .TableName = "INV_PRODUCT"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

                Dim NewProperty As LongValuePropertyInfo
                Dim NewCodeProperty As CodePropertyInfo
                Dim NewStringProperty As StringValuePropertyInfo
                Dim NewListProperty As ListPropertyInfo
                Dim NewBooleanProperty As BooleanValuePropertyInfo
                Dim NewDateProperty As DateValuePropertyInfo

                ' ProductId is the only property given a KeyPosition, so the key is this single
                ' column. It is required, ranges from 0 to 999999999999 (twelve digits), and its
                ' name is referenced by Fill and by every ProductId relationship pair below.
                ' Renaming it means updating those strings as well.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "ProductId"
                    .ColumnName = "PRODUCT_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Product ID"
                    .Description = "This value property displays the product ID."
                    .IsValueType = True
                    .IsRequired = True ' KEY field
                    .KeyPosition = 1
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "NUMERIC_ID"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(NewProperty)

                ' ISBN is limited to 20 characters, with no range, default or required setting.
                NewStringProperty = New StringValuePropertyInfo
                With NewStringProperty
                    .Name = "ISBN"
                    .ColumnName = "ISBN"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "ISBN"
                    .Description = "This value property displays the ISBN."
                    .IsValueType = True
                    .MaxLength = 20
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "varchar"

                End With
                .Add(NewStringProperty)

                ' InventoriedFlag defaults to True and is one of the values exposed for advanced
                ' search.
                NewBooleanProperty = New BooleanValuePropertyInfo
                With NewBooleanProperty
                    .Name = "InventoriedFlag"
                    .ColumnName = "INVENTORIED_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Inventoried"
                    .Description = "This value property allows for the setting of the Inventoried flag."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(NewBooleanProperty)

                ' AllowBackordersFlag also defaults to True but, unlike InventoriedFlag, is not
                ' marked for advanced search.
                NewBooleanProperty = New BooleanValuePropertyInfo
                With NewBooleanProperty
                    .Name = "AllowBackordersFlag"
                    .ColumnName = "ALLOW_BACKORDERS_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Allow Back Order"
                    .Description = "This value property allows for the setting of the Allow Back Orders flag."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "YES_NO"
                End With
                .Add(NewBooleanProperty)

                ' The decimal property variable is declared here rather than with the others
                ' above, so it can be used only from this point down in the schema. UnitWeight
                ' accepts 0 to 9999.999, which is three decimal places.
                Dim NewDecimalProperty As DecimalValuePropertyInfo
                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "UnitWeight"
                    .ColumnName = "UNIT_WEIGHT"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Unit Weight"
                    .Description = "This value property displays the unit weight."
                    .IsValueType = True
                    .DefaultValue = 0.0
                    .MinValue = 0
                    .MaxValue = 9999.999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "numeric"
                End With
                .Add(NewDecimalProperty)

                ' AverageUnitCost uses the PRICE type reference and accepts 0 up to 9999999999.99,
                ' that is ten integer digits and two decimals.
                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "AverageUnitCost"
                    .ColumnName = "AVERAGE_UNIT_COST"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Average Unit Cost"
                    .Description = "Thia value property displays the average unit cost."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 9999999999.99
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "PRICE"
                End With
                .Add(NewDecimalProperty)


                ' CostDate is marked read-only on update. Its default is App.ServerDateTime.Date,
                ' with the time part removed, and it is evaluated once when this schema is built.
                ' Every object created from the schema gets that captured date, not the date at
                ' the moment the object is created.
                NewDateProperty = New DateValuePropertyInfo
                With NewDateProperty
                    .Name = "CostDate"
                    .ColumnName = "COST_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Cost Calc Date"
                    .Description = "This value property displays the calculated cost for the given date."
                    .IsValueType = True
                    .IsReadOnly.OnUpdate = True
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(NewDateProperty)

                ' ReorderLevel is stored as Int64 with a range of 0 to 9999999999 (ten digits),
                ' sharing the QUANTITY type reference with ReorderQuantity below.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "ReorderLevel"
                    .ColumnName = "REORDER_LEVEL"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Reorder Level"
                    .Description = "This value property displays the reorder level."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 9999999999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "QUANTITY"
                End With
                .Add(NewProperty)

                ' Same range, default and type reference as ReorderLevel; only the name, column
                ' and captions differ.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "ReorderQuantity"
                    .ColumnName = "REORDER_QTY"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Reorder Quantity"
                    .Description = "This value property displays the reorder quantity."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 9999999999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "QUANTITY"
                End With
                .Add(NewProperty)

                ' VendorMasterCustomer is the first half of the vendor key used by VendorInfo
                ' below. Its maximum length is not fixed in this schema: it comes from
                ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built.
                ' Values are padded with the character '0' in the InsideLeft direction, with an
                ' empty padding prefix.
                NewStringProperty = New StringValuePropertyInfo
                With NewStringProperty
                    .Name = "VendorMasterCustomer"
                    .ColumnName = "VENDOR_MAST_CUST"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Vendor ID"
                    .Description = "This value property displays the vendor's customer ID."
                    .IsValueType = True
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.mixed
                    .PaddingDirection = StringPaddingDirectionEnum.InsideLeft
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "CUSTOMER_ID"

                End With
                .Add(NewStringProperty)

                Dim NewIntProperty As IntegerValuePropertyInfo
                ' VendorSubCustomer is the second half of the vendor key, an Integer limited to 0
                ' to 999. Together with VendorMasterCustomer it maps onto MasterCustomerId and
                ' SubCustomerId in the VendorInfo relationship.
                NewIntProperty = New IntegerValuePropertyInfo
                With NewIntProperty
                    .Name = "VendorSubCustomer"
                    .ColumnName = "VENDOR_SUB_CUST"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Sub ID"
                    .Description = "This value property displays the vendor's subcustomer ID."
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(NewIntProperty)


                ' AddedBy is the only audit field marked required; it holds up to 20 characters
                ' with mixed capitalization.
                NewStringProperty = New StringValuePropertyInfo
                With NewStringProperty
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.mixed
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "USER_ID"
                End With
                .Add(NewStringProperty)


                ' AddedOn gets the same build-time server date default as CostDate, but it is not
                ' marked read-only on update.
                NewDateProperty = New DateValuePropertyInfo
                With NewDateProperty
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(NewDateProperty)

                ' ChangedBy mirrors AddedBy in length and capitalization but is not required, so a
                ' record can exist without a modifier.
                NewStringProperty = New StringValuePropertyInfo
                With NewStringProperty
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.mixed
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "USER_ID"
                End With
                .Add(NewStringProperty)

                ' ChangedOn, unlike AddedOn, has no default value.
                NewDateProperty = New DateValuePropertyInfo
                With NewDateProperty
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(NewDateProperty)

                ' ConcurrencyId is stored as Long with the same 0 to 999999999999 range as
                ' ProductId, but it has no KeyPosition, so it is not part of the key.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(NewProperty)

                ' NextInventoryReceiptDate has no default and no range.
                NewDateProperty = New DateValuePropertyInfo
                With NewDateProperty
                    .Name = "NextInventoryReceiptDate"
                    .ColumnName = "NEXT_INVENTORY_RECEIPT_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Next Inventory Arrival"
                    .Description = "This value property displays the next inventory arrival."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(NewDateProperty)

                ' The D suffix makes this limit a Decimal literal, so all five decimal places of
                ' 9999999999.99999 are kept exactly. AverageUnitCost above allows only two decimal
                ' places.
                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "AverageUnitCostExtended"
                    .ColumnName = "AVERAGE_UNIT_COST_EXTENDED"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Average Unit Cost Extended"
                    .Description = "This value property displays the average unit cost extended."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 9999999999.99999D
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "numeric"
                End With
                .Add(NewDecimalProperty)


                ' LimitedQuantityThreshold has no minimum, maximum or default set, and it is the
                ' first of three properties given the Standard database fill priority.
                NewIntProperty = New IntegerValuePropertyInfo
                With NewIntProperty
                    .Name = "LimitedQuantityThreshold"
                    .ColumnName = "LIMITED_QTY_THRESHOLD"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Limited Quantity Threshold"
                    .Description = "This value property displays the threshold for the product quantity."
                    .IsValueType = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Standard
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "int"
                End With
                .Add(NewIntProperty)

                ' WebDisplayOutOfStockFlag defaults to False, while the two stored flags above
                ' default to True.
                NewBooleanProperty = New BooleanValuePropertyInfo
                With NewBooleanProperty
                    .Name = "WebDisplayOutOfStockFlag"
                    .ColumnName = "WEB_DISPLAY_OUT_OF_STOCK_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Display Out-of-Stock on Web"
                    .Description = "This value property determines if inventory product will be displayed on the web when out of stock."
                    .IsValueType = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Standard
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "YES_NO"

                End With
                .Add(NewBooleanProperty)

                ' PreorderAvailableDate is the last column-backed value in this schema and also
                ' uses the Standard fill priority.
                NewDateProperty = New DateValuePropertyInfo
                With NewDateProperty
                    .Name = "PreorderAvailableDate"
                    .ColumnName = "PREORDER_AVAILABLE_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Pre-Order Available"
                    .Description = "This value property displays the date till a product will be available for preorder"
                    .IsValueType = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Standard
                    .AccessModifier = AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(NewDateProperty)

                ' CostMethodCode is a code property of type AppCode rather than a plain value. It
                ' carries two lookup parameters with fixed values, Subsystem "INV" and Type
                ' "COST_METHOD", both passed False as the third argument, and it has no TypeRef.
                NewCodeProperty = New CodePropertyInfo
                With NewCodeProperty
                    .Name = "CostMethodCode"
                    .ColumnName = "COST_METHOD_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Cost Method"
                    .Description = "This code property displays the Cost Method code."
                    .AccessModifier = AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("Subsystem", "INV", False))
                    .Parameters.Add(New CodeParameter("Type", "COST_METHOD", False))
                End With
                .Add(NewCodeProperty)

                ' CogsAccount is an AccountNumber code property with three lookup parameters. The
                ' middle one differs from the other two: its third argument is True, and its value
                ' "cogs_account" matches this property's column name in lower case. The outer two
                ' hold fixed codes "X" and "COGS".
                NewCodeProperty = New CodePropertyInfo
                With NewCodeProperty
                    .Name = "CogsAccount"
                    .ColumnName = "COGS_ACCOUNT"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AccountNumber)
                    .Caption = "COGS Account"
                    .Description = "This code property displays the Cogs Account."
                    .AccessModifier = AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("account_class_code", "X", False))
                    .Parameters.Add(New CodeParameter("account", "cogs_account", True))
                    .Parameters.Add(New CodeParameter("account_function_code", "COGS", False))

                End With
                .Add(NewCodeProperty)


                ' InventoryAccount follows the same three-parameter layout as CogsAccount: fixed
                ' class "A", the column-named "inventory_account" with a True third argument, and
                ' fixed function "INV".
                NewCodeProperty = New CodePropertyInfo
                With NewCodeProperty
                    .Name = "InventoryAccount"
                    .ColumnName = "INVENTORY_ACCOUNT"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AccountNumber)
                    .Caption = "Inventory Account"
                    .Description = "This code property displays the Inventory Account."
                    .AccessModifier = AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("account_class_code", "A", False))
                    .Parameters.Add(New CodeParameter("account", "inventory_account", True))
                    .Parameters.Add(New CodeParameter("account_function_code", "INV", False))

                End With
                .Add(NewCodeProperty)


                ' Details is an owned child list of inventory product details. It sets both
                ' MinOccurs and MaxOccurs to 0, unlike the reference lists below, which set
                ' MaxOccurs to 1. The list has no column of its own and is linked only through the
                ' relationship pair.
                NewListProperty = New ListPropertyInfo
                With NewListProperty
                    .Name = "Details"
                    .Type = GetType(API.InventoriedProductInfo.IInventoryProductDetails)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the details."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IInventoryProductDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' A RelationshipPair names this schema's property first and the target's
                    ' property second, as the VendorInfo pairs below show (VendorMasterCustomer to
                    ' MasterCustomerId). Here ProductId links to the child's ProductId, and the
                    ' value propagates from parent to child.
                    .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Owned
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewListProperty)

                ' Product is a Reference relationship to the products collection, allowing at most
                ' one match (MaxOccurs 1). Its declared Type is the single IProduct interface,
                ' while the relationship targets the IProducts collection.
                NewListProperty = New ListPropertyInfo
                With NewListProperty
                    .Name = "Product"
                    .Type = GetType(API.ProductInfo.IProduct)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the products."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewListProperty)


                ' Transactions is owned like Details, with the same 0/0 occurrence settings and
                ' ProductId link, but it targets the inventory transactions collection and has a
                ' visible caption.
                NewListProperty = New ListPropertyInfo
                With NewListProperty
                    .Name = "Transactions"
                    .Type = GetType(API.InventoriedProductInfo.IInventoryTransactions)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "Inventory Transactions"
                    .Description = "This list property displays the transactions."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.InventoriedProductInfo.IInventoryTransactions)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Owned
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewListProperty)


                ' VendorInfo links to at most one customer through two pairs at once, so both
                ' VendorMasterCustomer and VendorSubCustomer take part in the match and are
                ' propagated parent to child.
                NewListProperty = New ListPropertyInfo
                With NewListProperty
                    .Name = "VendorInfo"
                    .Type = GetType(API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "Vendor Information"
                    .Description = "This list property displays information about the vendor."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("VendorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("VendorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewListProperty)

                ' From here to the end of the schema, no property has a ColumnName, and their
                ' Descriptions call them transient. IsValidForTransaction defaults to False.
                NewBooleanProperty = New BooleanValuePropertyInfo
                With NewBooleanProperty
                    .Name = "IsValidForTransaction"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Is the product valid for transaction?"
                    .Description = "This transient property determines whether this product is valid to receive, adjust, or transfer."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .DefaultValue = False
                End With
                .Add(NewBooleanProperty)

                ' TotalBackorderedQuantity begins a run of Int64 totals with no column, default or
                ' range; their values are not computed anywhere in this class.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalBackorderedQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "On Back-Order"
                    .Description = "This transient property displays the total back ordered quantity."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' TotalOnBooksQuantity and TotalOnShelfQuantity, just below, are declared
                ' identically apart from names and captions.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalOnBooksQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "On the Books"
                    .Description = "This transient property displays the total quantity that is on the books."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalOnShelfQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "On the Shelf"
                    .Description = "This transient property displays the total quantity that is on the shelves."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' This and the next property split committed quantity by whether a packing slip
                ' exists; TotalCommittedQty further down is declared separately with no stated
                ' relation to these two.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalCommittedQtyWithNoPackingSlip"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Commited no Packing Slip"
                    .Description = "This transient property displays the total committed quantity without a packing slip."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalCommittedQtyWithPackingSlip"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Commited with Packing Slip"
                    .Description = "This transient property displays the total committed quantity with a packing slip."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' TotalAvailableQuantity has a counterpart below that excludes POS or priority
                ' zero warehouses, according to its Description.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalAvailableQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Available for Sale"
                    .Description = "This transient property displays the total available quantity."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' The ExceptPOS pair mirrors TotalAvailableQuantity and TotalBackorderedQuantity;
                ' any change to one of these totals should be checked against its counterpart.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalAvailableQuantityExceptPOS"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Inventory Available for Purchase"
                    .Description = "This transient property displays the total available quantity excluding POS or priority zero warehouse."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalBackorderedQuantityExceptPOS"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "On Back-Order except POS"
                    .Description = "This transient property displays the total back ordered quantity excluding POS or priority zero warehouse."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' POSQuantity and POSBackorderedQuantity, just below, cover the POS warehouses
                ' that the ExceptPOS totals leave out, according to their Descriptions.
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "POSQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "POS Quantity"
                    .Description = "This transient property displays the total available quantity in POS warehouses."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "POSBackorderedQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "POS Back-Order Quantity"
                    .Description = "This transient property displays the total back ordered quantity in POS warehouses."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)

                ' TotalInventoryValue is a Decimal with no default, unlike NewAverageCost,
                ' NewTotalInventoryValue and TotalInventoryValueOnBooks, which all default to 0.
                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "TotalInventoryValue"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Total Inventory Value - Available"
                    .Description = "This transient property displays the total value of the inventory."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewDecimalProperty)

                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "NewAverageCost"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "New Average Cost"
                    .Description = "This transient property displays the average cost of items in the inventory."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .DefaultValue = 0
                End With
                .Add(NewDecimalProperty)

                ' NewTotalInventoryQuantity is the only Int64 value without a column that sets a
                ' default (0).
                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "NewTotalInventoryQuantity"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "New Total Quantity"
                    .Description = "This transient property displays the new total inventory quantity."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .DefaultValue = 0
                End With
                .Add(NewProperty)

                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "NewTotalInventoryValue"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "New Inventory Value"
                    .Description = "This transient property displays the new total inventory value."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .DefaultValue = 0
                End With
                .Add(NewDecimalProperty)

                NewProperty = New LongValuePropertyInfo
                With NewProperty
                    .Name = "TotalCommittedQty"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Total Committed Qty"
                    .Description = "This transient property displays the total quantity that has already been committed."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewProperty)


                ' AdjustmentCodeList is an object-valued entry holding a Core.ICodeList, declared
                ' through ObjectValuePropertyInfo, yet it is still flagged IsValueType True like
                ' the scalar entries.
                Dim NewObjectProperty As ObjectValuePropertyInfo
                NewObjectProperty = New ObjectValuePropertyInfo
                With NewObjectProperty
                    .Name = "AdjustmentCodeList"
                    .Type = GetType(Core.ICodeList)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "AdjustmentCode List"
                    .Description = "This transient property dispalys the Adjustment codes for inventory"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewObjectProperty)

                ' TotalInventoryValueOnBooks defaults to 0 and, according to its Description, is
                ' based on the quantity on the books.
                NewDecimalProperty = New DecimalValuePropertyInfo
                With NewDecimalProperty
                    .Name = "TotalInventoryValueOnBooks"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Total Inventory Value - On the Books"
                    .Description = "This transient property returns the Value based on the quantity on the books"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                    .DefaultValue = 0
                End With
                .Add(NewDecimalProperty)

                ' IsPreOrder sets no DefaultValue, unlike IsValidForTransaction, which explicitly
                ' defaults to False.
                NewBooleanProperty = New BooleanValuePropertyInfo
                With NewBooleanProperty
                    .Name = "IsPreOrder"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Is Pre Order"
                    .Description = "Determines whether this product will be pre-ordered if put into order"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Read
                End With
                .Add(NewBooleanProperty)


            End With

            ' The schema is added to Schemas only after every property is in place, so the
            ' collection never holds a partially built schema from this method.
            Schemas.Add(NewSchema)

        End Sub

        ''' <summary>
        ''' Returns property descriptors for the concrete item type without needing an instance. The
        ''' item interface is resolved through App.GetAPITypeForInterface. If that type, or a base
        ''' type since FlattenHierarchy includes inherited statics, exposes a public shared
        ''' PropertyDescriptors method, that method is used. Otherwise TypeDescriptor.GetProperties
        ''' reflects over the type. GetMethod throws AmbiguousMatchException if more than one public
        ''' static overload with that name is found.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim t As System.Type
            Dim m As MethodInfo
            Dim p As Object()
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection

            ' The same interface-to-type mapping used in InitializeClass is applied, so the
            ' descriptors describe the class the collection actually creates.
            t = App.GetAPITypeForInterface(GetType(IInventoryProduct))
            m = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                pdc = System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The target is shared, so Invoke gets Nothing as the instance. Its Object result
                ' is converted implicitly to PropertyDescriptorCollection and raises
                ' InvalidCastException if the method returns anything else.
                pdc = m.Invoke(Nothing, p)
            End If
            Return pdc

        End Function

    End Class

End Namespace
