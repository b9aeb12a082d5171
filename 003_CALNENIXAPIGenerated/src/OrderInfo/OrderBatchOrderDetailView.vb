' Describes one row of an order-batch database view as a read-only business object, and a typed
' collection that holds such rows. When the collection initializes, it resolves its list and item
' API types through Global.App. It then builds a schema that maps each property name to a view
' column, along with its caption, length, range, capitalization and padding rules. Items return
' values by passing those same property names to Getter. Binding descriptors come from the item
' type's static PropertyDescriptors, so the names in the schema, the getters and the sort list
' must stay identical.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared
Imports System.Data

Namespace OrderInfo

  ''' <summary>
  ''' Typed list of view rows; each member casts between the base business-object types and
  ''' IOrderBatchOrderDetailView.
  ''' </summary>
  <Serializable(), Bindable(True), ListBindable(True), Description("A collection of Order Batch Order Detail View objects")>
  Public Class OrderBatchOrderDetailViewList
    Inherits BusinessObjectCollection
    Implements IOrderBatchOrderDetailViewList

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(info, Context)
    End Sub

    ''' <summary>
    ''' Runs before the schema is used and sets up the type information that AddNew, CreateNew and
    ''' the schema's name depend on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Initialize instance variables
      If Name.Length = 0 Then
        ' A name already given through the Name/ParentObject constructor is kept; the default
        ' applies only when Name is empty.
        Name = "OrderBatchOrderDetailViewList"
      End If
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      ' _ListInterface must be set first, because the API type lookup below and the schema name in
      ' InitializeSchema both read it.
      _ListInterface = GetType(IOrderBatchOrderDetailViewList)

      ' Use the Global App object to cache our API type that corresponds to the IList interface 
      ' so when we create new lists, we don't have to use reflection. All lists based off the
      ' same IList will have the same API type.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      ' The item interface is resolved the same way, so new items are created as the registered
      ' API type for IOrderBatchOrderDetailView.
      _ItemInterface = GetType(IOrderBatchOrderDetailView)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' A negative or too-large index returns Nothing instead of throwing; with three items, index 3
    ''' yields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderBatchOrderDetailView Implements IOrderBatchOrderDetailViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IOrderBatchOrderDetailView)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Reports the index as Count - 1 after the base add, so adding to a list of four returns 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IOrderBatchOrderDetailView) As Integer Implements IOrderBatchOrderDetailViewList.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As IOrderBatchOrderDetailView Implements IOrderBatchOrderDetailViewList.AddNew
      Return CType(MyBase.AddNew, IOrderBatchOrderDetailView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag before handing
    ''' back the typed object.
    ''' </summary>
    Public Function CreateNew() As IOrderBatchOrderDetailView Implements IOrderBatchOrderDetailViewList.CreateNew
      Dim BusinessObject As IBusinessObject = Me.BaseCreateNew
      BusinessObject.IsNewObjectFlag = True
      Return CType(BusinessObject, IOrderBatchOrderDetailView)
    End Function

    Public Overloads Sub Remove(ByVal Item As IOrderBatchOrderDetailView) Implements IOrderBatchOrderDetailViewList.Remove
      ' The cast to IBusinessObject sends the call to the base Remove overload rather than back
      ' into this one.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema Methods "

    ''' <summary>
    ''' Builds one schema whose property infos are added in a fixed order (Batch through ShortName),
    ''' then registers it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim BaseTotalAmountProperty As DecimalValuePropertyInfo
      Dim BatchProperty, BillToLabelNameProperty As StringValuePropertyInfo
      Dim OrderLineNumberProperty As DecimalValuePropertyInfo
      Dim OrderNumberProperty, OrganizationIdProperty, OrganizationUnitIdProperty As StringValuePropertyInfo
      Dim Schema As ISchema


      ' Schema


      Schema = New API.Core.Schema()
      ' The schema is keyed by the list interface's full name, which is why InitializeClass must
      ' have set _ListInterface already.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Order Batch Order Detail View"
      ' Column names set below refer to this view, and DatabaseObjectType marks the source as a
      ' view rather than a table.
      Schema.TableName = "ORD_BATCH_ORDER_DETAIL_VW"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' Schema - Order Batch Order Detail View Properties


      '  Batch

      BatchProperty = New StringValuePropertyInfo
      ' Declared mid-method, but only assigned further down, for the ship-to and short-name
      ' properties.
      Dim ShipToLabelNameProperty, ShortNameProperty As StringValuePropertyInfo
      With BatchProperty
        .Name = "Batch"

        ' Database

        .ColumnName = "batch"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Batch"
        .Description = "This value property displays the batch."
        .IsValueType = True

        ' DataTables


        ' Rules

        .MaxLength = 10
        ' Batch values are held in all capitals and limited to 10 characters.
        .Capitalization = CapitalizationRuleEnum.All_Caps

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "BATCH_ID"

      End With
      ' Each property info is added right after it is configured, so the list order follows this
      ' method.
      Schema.PropertyInfoList.Add(BatchProperty)


      '  OrganizationId

      OrganizationIdProperty = New StringValuePropertyInfo
      With OrganizationIdProperty
        .Name = "OrganizationId"

        ' Database

        .ColumnName = "org_id"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .MaxLength = 8
        ' Organization and org unit both use the ORG type reference, an 8-character limit and
        ' all-caps values.
        .Capitalization = CapitalizationRuleEnum.All_Caps

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "ORG"

      End With
      Schema.PropertyInfoList.Add(OrganizationIdProperty)


      '  OrganizationUnitId

      OrganizationUnitIdProperty = New StringValuePropertyInfo
      With OrganizationUnitIdProperty
        .Name = "OrganizationUnitId"

        ' Database

        .ColumnName = "org_unit_id"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.All_Caps

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "ORG"

      End With
      Schema.PropertyInfoList.Add(OrganizationUnitIdProperty)


      '  OrderNumber

      OrderNumberProperty = New StringValuePropertyInfo
      With OrderNumberProperty
        .Name = "OrderNumber"

        ' Database

        .ColumnName = "order_no"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .MaxLength = 10
        ' Order numbers carry padding rules: padded on the left with the character 0, with the
        ' prefix "1" and a 10-character maximum.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "ORDER_NO"

      End With
      Schema.PropertyInfoList.Add(OrderNumberProperty)


      '  OrderLineNumber

      OrderLineNumberProperty = New DecimalValuePropertyInfo
      With OrderLineNumberProperty
        .Name = "OrderLineNumber"

        ' Database

        .ColumnName = "order_line_no"

        ' Common Interfaces

        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .MinValue = -999D
        ' Line numbers are decimals bounded from -999 to 999 inclusive.
        .MaxValue = 999D

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "numeric"

      End With
      Schema.PropertyInfoList.Add(OrderLineNumberProperty)


      '  BaseTotalAmount

      BaseTotalAmountProperty = New DecimalValuePropertyInfo
      With BaseTotalAmountProperty
        .Name = "BaseTotalAmount"

        ' Database

        .ColumnName = "base_total_amount"

        ' Common Interfaces

        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Base Total"
        .Description = "This value property displays the base total amount."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .DefaultValue = 0
        ' Bounds allow 13 integer digits and 2 decimal places in either sign, matching the AMOUNT
        ' type reference.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "AMOUNT"

      End With
      Schema.PropertyInfoList.Add(BaseTotalAmountProperty)


      '  BillToLabelName

      BillToLabelNameProperty = New StringValuePropertyInfo
      With BillToLabelNameProperty
        .Name = "BillToLabelName"

        ' Database

        .ColumnName = "bill_to_label_name"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Bill-To Name"
        ' Bill-to and ship-to names are the only properties here not marked IsRequired, and they
        ' take up to 8000 characters.
        .Description = "This value property displays the bill-to labe name."
        .IsValueType = True


        ' Rules

        .MaxLength = 8000

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "varchar"

      End With
      Schema.PropertyInfoList.Add(BillToLabelNameProperty)


      '  ShipToLabelName

      ShipToLabelNameProperty = New StringValuePropertyInfo
      With ShipToLabelNameProperty
        .Name = "ShipToLabelName"

        ' Database

        .ColumnName = "ship_to_label_name"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Ship-To Name"
        .Description = "This value property displays the ship-to label name."
        .IsValueType = True


        ' Rules

        .MaxLength = 8000

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "varchar"

      End With
      Schema.PropertyInfoList.Add(ShipToLabelNameProperty)


      '  ShortName

      ShortNameProperty = New StringValuePropertyInfo
      With ShortNameProperty
        .Name = "ShortName"

        ' Database

        .ColumnName = "short_name"


        ' Common Interfaces

        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value

        ' Data Dictionary

        .Caption = "Product Name"
        ' Although the property is named ShortName, its caption presents it to users as the
        ' product name.
        .Description = "This value property displays the product short name."
        .IsValueType = True

        ' DataTables

        .IsRequired = True

        ' Rules

        .MaxLength = 50

        ' Security

        .AccessModifier = AccessModifiers.Private

        ' Typing

        .TypeRef = "MEDIUM_DESCRIPTION"

      End With
      Schema.PropertyInfoList.Add(ShortNameProperty)


      ' Registering the schema here is what makes the property names above valid keys for the
      ' item's Getter calls.
      Schemas.Add(Schema)

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Resolves the item API type, then looks for a public static PropertyDescriptors on it,
    ''' including inherited statics via FlattenHierarchy. If none exists, it falls back to
    ''' TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim DescriptorsMethod As MethodInfo
      Dim ItemType As Type = Global.App.GetAPITypeForInterface(GetType(IOrderBatchOrderDetailView))
      DescriptorsMethod = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If DescriptorsMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(ItemType)
      End If
      ' Invoke is called with no target and no arguments because the method found is static and
      ' parameterless.
      Return CType(DescriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

  End Class

#Region " Views "

  ''' <summary>
  ''' One read-only view row. Every value comes from the base Getter by schema property name, and no
  ''' setters are exposed.
  ''' </summary>
  <Serializable(), Description("Order Batch Order Detail View")>
  Public Class OrderBatchOrderDetailView
    Inherits BusinessObject
    Implements IOrderBatchOrderDetailView


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object starts without backing data and belongs to the
      ' given container.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(info, Context)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Tells the base class which collection type owns this item, pairing it with
    ''' OrderBatchOrderDetailViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(OrderBatchOrderDetailViewList)
      End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Each getter's string key must equal the schema property's Name exactly; renaming one side
    ''' without the other breaks the lookup.
    ''' </summary>
    Public Overridable ReadOnly Property Batch() As String Implements IOrderBatchOrderDetailView.Batch
      Get
        Return DirectCast(Getter("Batch"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property OrganizationId() As String Implements IOrderBatchOrderDetailView.OrganizationId
      Get
        Return DirectCast(Getter("OrganizationId"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IOrderBatchOrderDetailView.OrganizationUnitId
      Get
        Return DirectCast(Getter("OrganizationUnitId"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property OrderNumber() As String Implements IOrderBatchOrderDetailView.OrderNumber
      Get
        Return DirectCast(Getter("OrderNumber"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IOrderBatchOrderDetailView.OrderLineNumber
      Get
        ' DirectCast unboxes, so the stored value must be a boxed Decimal; a boxed Integer or
        ' Double would throw InvalidCastException.
        Return DirectCast(Getter("OrderLineNumber"), Decimal)
      End Get
    End Property
    Public Overridable ReadOnly Property BaseTotalAmount() As Decimal Implements IOrderBatchOrderDetailView.BaseTotalAmount
      Get
        ' Base total follows the same Decimal unboxing rule as the line number.
        Return DirectCast(Getter("BaseTotalAmount"), Decimal)
      End Get
    End Property
    Public Overridable ReadOnly Property BillToLabelName() As String Implements IOrderBatchOrderDetailView.BillToLabelName
      Get
        Return DirectCast(Getter("BillToLabelName"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property ShipToLabelName() As String Implements IOrderBatchOrderDetailView.ShipToLabelName
      Get
        Return DirectCast(Getter("ShipToLabelName"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property ShortName() As String Implements IOrderBatchOrderDetailView.ShortName
      Get
        Return DirectCast(Getter("ShortName"), String)
      End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns the bindable property descriptors of the item API type, ordered to match the view's
    ''' column order instead of alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Upper bound 8 gives nine slots, one for each of the nine schema properties; adding a
      ' property means growing this array.
      Dim ColumnNames(8) As String
      Dim Attributes(0) As Attribute
      ColumnNames(0) = "Batch"
      ColumnNames(1) = "OrganizationId"
      ColumnNames(2) = "OrganizationUnitId"
      ColumnNames(3) = "OrderNumber"
      ColumnNames(4) = "OrderLineNumber"
      ColumnNames(5) = "BaseTotalAmount"
      ColumnNames(6) = "BillToLabelName"
      ColumnNames(7) = "ShipToLabelName"
      ColumnNames(8) = "ShortName"
      ' The single BindableAttribute(True) is passed as the attribute filter when the descriptors
      ' are fetched.
      Attributes(0) = New BindableAttribute(True)

      ' Sort with a name array places the listed properties first, in array order, and any
      ' remaining ones after them alphabetically.
      Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderBatchOrderDetailView)), Attributes).Sort(ColumnNames)

    End Function

#End Region

  End Class

#End Region

End Namespace
