' Defines two data-bound collections and one item class for order detail award nominations: a
' table-backed collection with its editable item, and a read-only-shaped list over a database
' view. Each collection resolves its concrete list and item types through App in InitializeClass.
' InitializeSchema then builds a column-to-property schema that the inherited Fill uses.
' Fill(OrderNumber, OrderLineNumber) clears the shared Filter, adds both key values and runs the
' base Fill. Items read and write their values by property name through Getter and Setter. Those
' names must match the Name values registered in the schema.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

  ''' <summary>
  ''' Typed collection over the ORDER_DETAIL_AWARD_NOMINATION table; its members mostly wrap the
  ''' untyped BusinessObjectCollection members with the nomination interface types.
  ''' </summary>
  <Serializable()>
  <Description("A collection of Order Detail Award Nomination objects")>
  <Bindable(True)>
  <ListBindable(True)>
  Public Class OrderDetailAwardNominations
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderDetailAwardNominations

#Region "  Constructors  "

    Public Sub New()

      ' Default constructor
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the two organisation identifiers straight to the base collection; this class does
    ''' nothing more with them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; all state restoration is left to the base collection.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Sets the identity and type metadata the base class relies on; InitializeSchema reads
    ''' _ListInterface.FullName, so _ListInterface must already be set when the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only fills in a default name, so a name passed through the (Name, ParentObject)
      ' constructor is kept.
      If Name.Length = 0 Then Name = "OrderDetailAwardNominations"
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      _ListInterface = GetType(API.OrderInfo.IOrderDetailAwardNominations)
      ' The concrete types come from App's interface-to-type mapping rather than being hard-coded,
      ' so the interface, not this class, is the lookup key.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.OrderInfo.IOrderDetailAwardNomination)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Shadows the base indexer to return the typed interface; an out-of-range index yields Nothing
    ''' instead of an exception, e.g. -1 or Items.Count both give Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As API.OrderInfo.IOrderDetailAwardNomination
      Get
        ' And evaluates both comparisons even when the first fails; both are plain integer tests,
        ' so this only costs a comparison.
        If nIndex >= 0 And nIndex < Items.Count Then
          Item = MyBase.Item(nIndex)
        Else
          Item = Nothing
        End If
      End Get

    End Property

    ''' <summary>
    ''' Loads the nominations for one order line; any filter conditions set earlier are discarded
    ''' first.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)
      ' Without this reset, conditions from a previous Fill would be combined with the new order
      ' and line values.
      Filter.Reset()

      Filter.Add("OrderNumber", OrderNumber)
      ' The filter takes strings, so the decimal line number is converted with CStr, e.g. 12D
      ' becomes "12".
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))

      ' Calls the base parameterless Fill, which runs against the filter just built.
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base add, e.g. 3 when the collection now holds 4 items.
    ''' </summary>
    Public Function Add(Item As API.OrderInfo.IOrderDetailAwardNomination) As Integer Implements API.OrderInfo.IOrderDetailAwardNominations.Add
      MyBase.Add(Item)

      Add = Me.Count - 1

    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to give it the typed return; the new object comes from the
    ''' base.
    ''' </summary>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderDetailAwardNomination Implements API.OrderInfo.IOrderDetailAwardNominations.AddNew
      AddNew = MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds an object through BaseCreateNew and marks it as new. Nothing shown here adds it to
    ''' the collection; AddNew is the path that goes through the base AddNew.
    ''' </summary>
    Public Function CreateNew() As API.OrderInfo.IOrderDetailAwardNomination Implements API.OrderInfo.IOrderDetailAwardNominations.CreateNew
      Dim newObj As IBusinessObject = BaseCreateNew()

      newObj.IsNewObjectFlag = True
      Return newObj

    End Function

    Public Overloads Sub Remove(Item As API.OrderInfo.IOrderDetailAwardNomination) Implements API.OrderInfo.IOrderDetailAwardNominations.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes each table column once: property name, column name, type, limits and flags;
    ''' OrderNumber and OrderLineNumber form the two-part key (KeyPosition 1 and 2), the same pair
    ''' Fill filters on.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oAddedBy As API.Core.StringValuePropertyInfo
      Dim oAddedOn As API.Core.DateValuePropertyInfo
      Dim oAwardNomineeNominationId As API.Core.LongValuePropertyInfo
      Dim oChangedBy As API.Core.StringValuePropertyInfo
      Dim oChangedOn As API.Core.DateValuePropertyInfo
      Dim oConcurrencyId As API.Core.LongValuePropertyInfo
      Dim oOrderLineNumber As API.Core.DecimalValuePropertyInfo
      Dim oOrderNumber As API.Core.StringValuePropertyInfo
      Dim oSchema As API.Core.ISchema = New API.Core.Schema()
      ' The schema is named after the list interface's full name, so the interface and this schema
      ' stay tied together.
      oSchema.Name = _ListInterface.FullName()
      oSchema.ItemCaption = "Order Detail Award Nomination"
      oSchema.TableName = "ORDER_DETAIL_AWARD_NOMINATION"
      oSchema.UsePrimarySearchGroup = False
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'ORDER_NO (ORDER_NUMBER)
      oOrderNumber = New API.Core.StringValuePropertyInfo()
      With oOrderNumber
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Order Number"
        .Description = "Order Number"
        .IsValueType = True
        .IsRequired = True
        ' Key columns and AwardNomineeNominationId are marked read-only on update, so they can be
        ' set on a new row but not changed later.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 10
        ' Order numbers up to 10 characters carry left-padding settings: character "0" and prefix
        ' "1". How the base applies these is handled outside this class.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "ORDER_NO"
      End With
      oSchema.Add(oOrderNumber)

      'ORDER_LINE_NO (ORDER_LINE_NUMBER)
      oOrderLineNumber = New API.Core.DecimalValuePropertyInfo()
      With oOrderLineNumber
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Order Line Number"
        .Description = "Order Line Number"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        ' Line numbers are limited to the range 0 through 999.
        .MinValue = 0D
        .MaxValue = 999D
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "numeric"
      End With
      oSchema.Add(oOrderLineNumber)

      'AWARD_NOMINEE_NOMINATION_ID (AWARD_NOMINEE_NOMINATION_ID)
      oAwardNomineeNominationId = New API.Core.LongValuePropertyInfo()
      With oAwardNomineeNominationId
        .Name = "AwardNomineeNominationId"
        .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Award Nominee Nomination Id"
        .Description = "Award Nominee Nomination Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0L
        ' Nomination ids are limited to 0 through 99999999, at most eight digits.
        .MaxValue = 99999999L
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oAwardNomineeNominationId)

      'ADDOPER (ADDED_BY)
      oAddedBy = New API.Core.StringValuePropertyInfo()
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not. Those two
        ' are the only columns in this schema without IsRequired.
        .IsRequired = True
        .MaxLength = 20
        ' Uses the UserID capitalization rule, matching ChangedBy; both are capped at 20
        ' characters.
        .Capitalization = CapitalizationRuleEnum.UserID
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedBy)

      'ADDDATE (ADDED_ON)
      oAddedOn = New API.Core.DateValuePropertyInfo()
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOn)

      'MODOPER (CHANGED_BY)
      oChangedBy = New API.Core.StringValuePropertyInfo()
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UserID
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedBy)

      'MODDATE (CHANGED_ON)
      oChangedOn = New API.Core.DateValuePropertyInfo()
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOn)

      'CONCURRENCY_ID (CONCURRENCY_ID)
      oConcurrencyId = New API.Core.LongValuePropertyInfo()
      With oConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0L
        ' Concurrency ids may range up to 999999999999, twelve digits.
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oConcurrencyId)

      ' The schema is registered only after every property has been added, so a partly built
      ' schema is never in Schemas.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Returns property descriptors for the item type resolved from the item interface. A public
    ''' static PropertyDescriptors method on that type is used when one is found. Otherwise the
    ''' standard TypeDescriptor list is returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailAwardNomination))
      ' FlattenHierarchy lets a static PropertyDescriptors declared on a base class of the
      ' resolved type be found as well.
      Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors",
                                   Reflection.BindingFlags.Static Or
                                   Reflection.BindingFlags.Public Or
                                   Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
        Return TypeDescriptor.GetProperties(t)
      Else
        ' Static method, so it is invoked with no target and no arguments. For
        ' OrderDetailAwardNomination that is its shadowing method, which returns the list in a
        ' fixed order.
        Return m.Invoke(Nothing, Nothing)
      End If
    End Function

#End Region


  End Class

  ''' <summary>
  ''' Single nomination row; every value is stored in the base object by property name, and the
  ''' timestamp, user and concurrency fields are exposed read-only.
  ''' </summary>
  <Serializable()>
  <Description("Order Detail Award Nomination")>
  Public Class OrderDetailAwardNomination
    Inherits BusinessObject
    Implements API.OrderInfo.IOrderDetailAwardNomination

#Region "  Constructors  "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates an item owned by a collection with no data row yet.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Business Methods "

    ''' <summary>
    ''' Links the item back to its collection class, the same class whose schema defines the names
    ''' used by Getter and Setter.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(OrderDetailAwardNominations)
      End Get
    End Property

    <Description("Order Number")>
    Public Overridable Property OrderNumber() As String Implements API.OrderInfo.IOrderDetailAwardNomination.OrderNumber
      Get
        ' The string passed to Getter must equal a schema property Name; a mismatch would not be
        ' caught at compile time.
        OrderNumber = CStr(Getter("OrderNumber"))
      End Get
      Set(value As String)
        Setter("OrderNumber", value)
      End Set
    End Property

    <Description("Order Line Number")>
    Public Overridable Property OrderLineNumber() As Decimal Implements API.OrderInfo.IOrderDetailAwardNomination.OrderLineNumber
      Get
        ' CDec converts whatever object Getter returns into the Decimal the interface requires.
        OrderLineNumber = CDec(Getter("OrderLineNumber"))
      End Get
      Set(value As Decimal)
        Setter("OrderLineNumber", value)
      End Set
    End Property

    <Description("Award Nominee Nomination Id")>
    Public Overridable Property AwardNomineeNominationId() As Long Implements API.OrderInfo.IOrderDetailAwardNomination.AwardNomineeNominationId
      Get
        AwardNomineeNominationId = CLng(Getter("AwardNomineeNominationId"))
      End Get
      Set(value As Long)
        Setter("AwardNomineeNominationId", value)
      End Set
    End Property

    ''' <summary>
    ''' No setter is declared for AddedBy, AddedOn, ChangedBy, ChangedOn or ConcurrencyId, so
    ''' interface callers can only read them.
    ''' </summary>
    <Description("Added By")>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.OrderInfo.IOrderDetailAwardNomination.AddedBy
      Get
        AddedBy = CStr(Getter("AddedBy"))
      End Get
    End Property

    <Description("Added On")>
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.OrderInfo.IOrderDetailAwardNomination.AddedOn
      Get
        AddedOn = CDate(Getter("AddedOn"))
      End Get
    End Property

    <Description("Changed By")>
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.OrderInfo.IOrderDetailAwardNomination.ChangedBy
      Get
        ChangedBy = CStr(Getter("ChangedBy"))
      End Get
    End Property

    <Description("Changed On")>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.OrderInfo.IOrderDetailAwardNomination.ChangedOn
      Get
        ChangedOn = CDate(Getter("ChangedOn"))
      End Get
    End Property

    <Description("Concurrency Id")>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.OrderInfo.IOrderDetailAwardNomination.ConcurrencyId
      Get
        ConcurrencyId = CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    ''' <summary>
    ''' Shadows the base shared method so binding sees the eight properties in a fixed order rather
    ''' than the default order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so orderArray(7) holds eight names, indexes 0 to 7.
      Dim orderArray(7) As String
      Dim attributeArray(0) As Attribute
      Dim propDescriptors As PropertyDescriptorCollection

      orderArray(0) = "OrderNumber"
      orderArray(1) = "OrderLineNumber"
      orderArray(2) = "AwardNomineeNominationId"
      orderArray(3) = "AddedBy"
      orderArray(4) = "AddedOn"
      orderArray(5) = "ChangedBy"
      orderArray(6) = "ChangedOn"
      orderArray(7) = "ConcurrencyId"
      ' Only properties matching the Bindable(True) attribute are requested from App.TypeCache.
      attributeArray(0) = New BindableAttribute(True)
      propDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailAwardNomination)), attributeArray)

      ' PropertyDescriptorCollection.Sort with a name array puts those names first, in array
      ' order. Any other properties follow, sorted by name.
      Return propDescriptors.Sort(orderArray)

    End Function

#End Region

  End Class

End Namespace

Namespace OrderInfo

  ''' <summary>
  ''' Typed list over the ORDER_DETAIL_AWARD_NOMINATION_VW view; it mirrors
  ''' OrderDetailAwardNominations but adds the nominee's name and drops the audit and concurrency
  ''' columns.
  ''' </summary>
  <Serializable()>
  <Bindable(True)>
  <Description("A collection of Order Detail Award Nomination View objects")>
  <ListBindable(True)>
  Public Class OrderDetailAwardNominationViewList
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderDetailAwardNominationViewList

#Region "  Constructors  "

    Public Sub New()

      ' Default constructor
      MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Same setup as the table collection but with the view list and view item interfaces;
    ''' InitializeSchema again reads _ListInterface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "OrderDetailAwardNominationViewList"
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      _ListInterface = GetType(API.OrderInfo.IOrderDetailAwardNominationViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.OrderInfo.IOrderDetailAwardNominationView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Returns Nothing for any index outside 0 to Items.Count - 1, as the table collection's
    ''' indexer does.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As API.OrderInfo.IOrderDetailAwardNominationView
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Item = MyBase.Item(nIndex)
        Else
          Item = Nothing
        End If
      End Get

    End Property

    ''' <summary>
    ''' Resets the filter, then loads the view rows for one order number and line number; the line
    ''' number is turned into a string with CStr.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)
      Filter.Reset()

      Filter.Add("OrderNumber", OrderNumber)
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))

      Fill()
    End Sub

    Public Function Add(Item As API.OrderInfo.IOrderDetailAwardNominationView) As Integer Implements API.OrderInfo.IOrderDetailAwardNominationViewList.Add
      MyBase.Add(Item)

      ' Reports Count - 1 after the base add as the index of the added item.
      Add = Me.Count - 1

    End Function

    Public Shadows Function AddNew() As API.OrderInfo.IOrderDetailAwardNominationView Implements API.OrderInfo.IOrderDetailAwardNominationViewList.AddNew
      AddNew = MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Creates and flags a new view item through BaseCreateNew; AddNew is the path that goes
    ''' through the base AddNew.
    ''' </summary>
    Public Function CreateNew() As API.OrderInfo.IOrderDetailAwardNominationView Implements API.OrderInfo.IOrderDetailAwardNominationViewList.CreateNew
      Dim newObj As IBusinessObject = BaseCreateNew()

      newObj.IsNewObjectFlag = True
      Return newObj

    End Function

    Public Overloads Sub Remove(Item As API.OrderInfo.IOrderDetailAwardNominationView) Implements API.OrderInfo.IOrderDetailAwardNominationViewList.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the view schema with four columns. OrderNumber and OrderLineNumber keep key positions
    ''' 1 and 2 and the same limits as the table schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oAwardNomineeNominationId As API.Core.LongValuePropertyInfo
      Dim oNomineeLastFirstName As API.Core.StringValuePropertyInfo
      Dim oOrderLineNumber As API.Core.DecimalValuePropertyInfo
      Dim oOrderNumber As API.Core.StringValuePropertyInfo
      Dim oSchema As API.Core.ISchema = New API.Core.Schema()
      oSchema.Name = _ListInterface.FullName()
      oSchema.ItemCaption = "Order Detail Award Nomination View"
      oSchema.TableName = "ORDER_DETAIL_AWARD_NOMINATION_VW"
      oSchema.UsePrimarySearchGroup = False
      ' Marked as a view rather than a table, so the base class knows this schema is backed by a
      ' view.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      'ORDER_NO (ORDER_NUMBER)
      oOrderNumber = New API.Core.StringValuePropertyInfo()
      With oOrderNumber
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Order Number"
        .Description = "Order Number"
        .IsValueType = True
        .IsRequired = True
        ' Unlike the table schema, the view's key columns are not marked read-only on update.
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "ORDER_NO"
      End With
      oSchema.Add(oOrderNumber)

      'ORDER_LINE_NO (ORDER_LINE_NUMBER)
      oOrderLineNumber = New API.Core.DecimalValuePropertyInfo()
      With oOrderLineNumber
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Order Line Number"
        .Description = "Order Line Number"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = 0D
        .MaxValue = 999D
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "numeric"
      End With
      oSchema.Add(oOrderLineNumber)

      'AWARD_NOMINEE_NOMINATION_ID (AWARD_NOMINEE_NOMINATION_ID)
      oAwardNomineeNominationId = New API.Core.LongValuePropertyInfo()
      With oAwardNomineeNominationId
        .Name = "AwardNomineeNominationId"
        .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Award Nominee Nomination Id"
        .Description = "Award Nominee Nomination Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0L
        .MaxValue = 99999999L
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oAwardNomineeNominationId)

      'NOMINEE_LAST_FIRST_NAME (NOMINEE_LAST_FIRST_NAME)
      oNomineeLastFirstName = New API.Core.StringValuePropertyInfo()
      With oNomineeLastFirstName
        .Name = "NomineeLastFirstName"
        .ColumnName = "NOMINEE_LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Nominee Last First Name"
        .Description = "Nominee Last First Name"
        .IsValueType = True
        ' The nominee name is the only view column absent from the table schema, limited to 80
        ' characters and not required.
        .MaxLength = 80
        .AccessModifier = AccessModifiers.GetBeforeSet
        .TypeRef = "varchar"
      End With
      oSchema.Add(oNomineeLastFirstName)

      ' Registers the completed view schema in the collection's Schemas.
      Schemas.Add(oSchema)

    End Sub


    ''' <summary>
    ''' Same lookup as the table collection, but for the view item interface: a static
    ''' PropertyDescriptors method on the resolved type if one exists, else
    ''' TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailAwardNominationView))
      Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors",
                                   Reflection.BindingFlags.Static Or
                                   Reflection.BindingFlags.Public Or
                                   Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
        Return TypeDescriptor.GetProperties(t)
      Else
        Return m.Invoke(Nothing, Nothing)
      End If
    End Function

#End Region

  End Class


End Namespace
