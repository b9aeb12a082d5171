' Maps the FND_EVENT_REGISTRANT_DETAIL table to a typed, bindable collection of
' IFundRaisingEventRegistrantDetail items built on BusinessObjectCollection. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' CALNENIX.Global.App. InitializeSchema then builds one Schema from those settings: the value
' columns with their ranges and defaults, three code-table references, and four optional links to
' registrant, product, event-master and event-detail records. The typed Item, Add, AddNew,
' CreateNew and Remove members wrap the untyped base members with casts to the item interface.
' Fill(Long) narrows the shared Filter to one detail id before loading, and the shared
' PropertyDescriptors function exposes the item type's properties for binding.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace FundRaisingInfo

  ''' <summary>
  ''' Serializable goes with the SerializationInfo constructor below, and Bindable and ListBindable
  ''' mark the collection as a data list for designers and binding sources.
  ''' </summary>
  <Serializable()> _
  <Bindable(True)> _
  <Description("A collection of Fund Raising Event Registrant Detail objects")> _
  <ListBindable(True)> _
  Public Class FundRaisingEventRegistrantDetails
    Inherits BusinessObjectCollection
    Implements IFundRaisingEventRegistrantDetails

# Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection with no organisation or parent context; all other setup comes
    ''' from the base constructor.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Scopes the collection to an organisation and an organisation unit. Named arguments bind each
    ''' string id to the matching base parameter by name, so the two ids can't be swapped by
    ''' position.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId:=OrgId, OrgUnitId:=OrgUnitId)

    End Sub

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object. A non-empty Name given
    ''' here is kept, because InitializeClass supplies a default only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it passes the SerializationInfo and StreamingContext straight
    ''' to the base class, which restores the state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
               ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

# End Region

# Region "Initialization"

    ''' <summary>
    ''' Sets up the collection's identity. The type fields must be set before InitializeSchema runs,
    ''' because it reads _ListInterface.FullName for the schema name and would throw if
    ''' _ListInterface were Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced. For example, "" becomes
      ' "FundRaisingEventRegistrantDetails", while a name such as "Details" stays as it is.
      If Name.Length = 0 Then
        Name = "FundRaisingEventRegistrantDetails"
      End If

      CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
      ' Each interface is stored before its lookup, and GetAPITypeForInterface returns whatever
      ' concrete type the application maps to it, so _ListType is not necessarily this class.
      _ListInterface = GetType(IFundRaisingEventRegistrantDetails)
      _ListType = CALNENIX.[Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IFundRaisingEventRegistrantDetail)
      _ItemType = CALNENIX.[Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

# End Region

# Region "Property Accessors"

    ''' <summary>
    ''' Typed indexer over the base Item. An index outside 0 to Count-1 returns Nothing instead of
    ''' throwing; with three items, for example, indexes -1 and 3 both give Nothing, so callers must
    ''' check for Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventRegistrantDetail
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          ' DirectCast throws InvalidCastException if a stored item doesn't implement
          ' IFundRaisingEventRegistrantDetail; it does not return Nothing in that case.
          Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventRegistrantDetail)
        Else
          Return Nothing
        End If
      End Get
    End Property

# End Region

# Region "Filling Methods"

    ''' <summary>
    ''' Loads the rows for one detail id. Filter is reset first so that criteria left from an
    ''' earlier fill are not combined with this one; the id is then added, and the parameterless
    ''' Fill does the load.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRegistrantDetailId As Long)

      Filter.Reset()
      ' The key is passed as its decimal text, so 42 becomes "42". The filter name matches the
      ' Name of the key property in InitializeSchema, not its column name
      ' FND_EVENT_REGISTRANT_DETAIL_ID.
      Filter.Add("FundRaisingEventRegistrantDetailId", CStr(FundRaisingEventRegistrantDetailId))

      Fill()

    End Sub

# End Region

# Region "Collection Methods"

    ''' <summary>
    ''' Returns the new item's index as Count - 1, worked out after the base add; adding to an empty
    ''' collection, for example, returns 0. This is only right when the base Add places the item
    ''' last.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingEventRegistrantDetail) As Integer

      MyBase.Add(Item)
      Return Count - 1

    End Function

    ''' <summary>
    ''' Delegates to the base AddNew and casts its result to the item interface; a result that
    ''' doesn't implement the interface throws on the cast.
    ''' </summary>
    Public Overloads Function AddNew() As IFundRaisingEventRegistrantDetail

      Return DirectCast(MyBase.AddNew(), IFundRaisingEventRegistrantDetail)

    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag to True before returning it
    ''' typed; AddNew in this class sets no such flag itself.
    ''' </summary>
    Public Overloads Function CreateNew() As IFundRaisingEventRegistrantDetail

      Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
      ' The flag is set through the IBusinessObject reference, so the cast to the item interface
      ' comes last.
      NewObject.IsNewObjectFlag = True
      Return DirectCast(NewObject, IFundRaisingEventRegistrantDetail)

    End Function

    ''' <summary>
    ''' Typed wrapper over the base Remove; the item is passed through unchanged.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingEventRegistrantDetail)

      MyBase.Remove(Item)

    End Sub

# End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the single schema for this collection in three groups (value columns, code references
    ''' and relations) and registers it only at the end. A new column needs its own property-info
    ''' object, set in a With block and added with theSchema.Add before Schemas.Add runs.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim theSchema As ISchema = New Schema
      ' Keyed by the list interface's namespace-qualified full name, not by the TableName set
      ' below.
      theSchema.Name = Me._ListInterface.FullName
      theSchema.ItemCaption = "Fund Raising Event Registrant Detail"
      theSchema.TableName = "FND_EVENT_REGISTRANT_DETAIL"
      theSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' One variable is reused for every value column, but each block assigns a fresh instance
      ' before filling it, so entries already added are not overwritten.
      Dim PropertyInfo As ValuePropertyInfo

      '''''''''''''''''''''''''''''''''
      ''     Properties    ''
      '''''''''''''''''''''''''''''''''

      'Property: FUND_RAISING_EVENT_REGISTRANT_DETAIL_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' The only column with a KeyPosition (1): autonumbered, with the number generated up front,
      ' and required. Its range of 0 to 999999999999 fits well within Long.
      With PropertyInfo
        .Name = "FundRaisingEventRegistrantDetailId"
        .ColumnName = "FND_EVENT_REGISTRANT_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Fund Raising Event Registrant Detail Id"
        .Description = "Fund Raising Event Registrant Detail Id"
        .IsValueType = True
        ' PropertyInfo is already declared as ValuePropertyInfo, so these CType calls only restate
        ' its type; the Long-specific MinValue and MaxValue need the DirectCast to
        ' LongValuePropertyInfo.
        CType(PropertyInfo, ValuePropertyInfo).IsAutoNumbered = True
        CType(PropertyInfo, ValuePropertyInfo).IsNumberGeneratedUpfront = True
        .IsRequired = True      ' Never allow a null value
        CType(PropertyInfo, ValuePropertyInfo).KeyPosition = 1
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: FUND_RAISING_EVENT_REGISTRANT_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Required registrant id; it is also the local side of the FundRaisingEventRegistrantInfo
      ' relation below.
      With PropertyInfo
        .Name = "FundRaisingEventRegistrantId"
        .ColumnName = "FND_EVENT_REGISTRANT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Fund Raising Event Registrant Id"
        .Description = "Fund Raising Event Registrant Id"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: FUND_RAISING_EVENT_PRODUCT_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Optional (not IsRequired) product id; the FundRaisingEventProductInfo relation joins on
      ' it.
      With PropertyInfo
        .Name = "FundRaisingEventProductId"
        .ColumnName = "FND_EVENT_PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Fund Raising Event Product Id"
        .Description = "Fund Raising Event Product Id"
        .IsValueType = True
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: FUND_RAISING_EVENT_DETAIL_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Optional event-detail id; the FundRaisingEventInfo relation joins on it.
      With PropertyInfo
        .Name = "FundRaisingEventDetailId"
        .ColumnName = "FND_EVENT_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Fund Raising Event Detail Id"
        .Description = "Fund Raising Event Detail Id"
        .IsValueType = True
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: PARENT_FND_EVENT_REGISTRANT_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Optional, and no relation in this schema uses it.
      With PropertyInfo
        .Name = "ParentFundRaisingEventRegistrantId"
        .ColumnName = "PARENT_FND_EVENT_REGISTRANT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Parent Fund Raising Event Registrant Id"
        .Description = "Parent Fund Raising Event Registrant Id"
        .IsValueType = True
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: COMPONENT_FLAG (Boolean)
      PropertyInfo = New BooleanValuePropertyInfo
      ' Boolean flags here are not IsRequired but default to False; TypeRef YES_NO is their
      ' declared database type.
      With PropertyInfo
        .Name = "ComponentFlag"
        .ColumnName = "COMPONENT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Component"
        .Description = "Component"
        .IsValueType = True
        DirectCast(PropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With

      theSchema.Add(PropertyInfo)

      'Property: BILLED_FAIR_MARKET_VALUE (Decimal)
      PropertyInfo = New DecimalValuePropertyInfo
      ' Both billed amounts are required, default to 0 and are limited to 0 through
      ' 9999999999999.99, which is 13 integer digits and 2 decimals. The D suffix keeps the bound
      ' a Decimal literal.
      With PropertyInfo
        .Name = "BilledFairMarketValue"
        .ColumnName = "BILLED_FAIR_MARKET_VALUE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Billed Fair Market Value"
        .Description = "Billed Fair Market Value"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "AMOUNT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: BILLED_AMOUNT (Decimal)
      PropertyInfo = New DecimalValuePropertyInfo
      With PropertyInfo
        .Name = "BilledAmount"
        .ColumnName = "BILLED_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Billed Amount"
        .Description = "Billed Amount"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "AMOUNT"
      End With

      theSchema.Add(PropertyInfo)

      'Property: QUANTITY (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Required count limited to 0 through 9999999999 (ten digits). That range is wider than
      ' Integer can hold, so this column must stay Long.
      With PropertyInfo
        .Name = "Quantity"
        .ColumnName = "QUANTITY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Quantity"
        .Description = "Quantity"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, LongValuePropertyInfo).DefaultValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 9999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "QUANTITY"
      End With

      theSchema.Add(PropertyInfo)

      'Property: PARENT_ORDER_LINE_NO (Integer)
      PropertyInfo = New IntegerValuePropertyInfo
      ' Integer line number capped at 999, far narrower than the other numeric columns.
      With PropertyInfo
        .Name = "ParentOrderLineNumber"
        .ColumnName = "PARENT_ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Parent Order Line Number"
        .Description = "Parent Order Line Number"
        .IsValueType = True
        DirectCast(PropertyInfo, IntegerValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, IntegerValuePropertyInfo).MaxValue = 999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "SUB_SEQUENCE"
      End With

      theSchema.Add(PropertyInfo)

      'Property: WAIT_LIST_FLAG (Boolean)
      PropertyInfo = New BooleanValuePropertyInfo
      With PropertyInfo
        .Name = "WaitListFlag"
        .ColumnName = "WAIT_LIST_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Wait List"
        .Description = "Wait List"
        .IsValueType = True
        DirectCast(PropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With

      theSchema.Add(PropertyInfo)

      'Property: ADDOPER (String)
      PropertyInfo = New StringValuePropertyInfo
      ' Audit user ids: AddedBy is required and ChangedBy below is optional. Both hold at most 20
      ' characters and use the Uppercase capitalization rule.
      With PropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, StringValuePropertyInfo).MaxLength = 20
        DirectCast(PropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With

      theSchema.Add(PropertyInfo)

      'Property: ADDDATE (Date)
      PropertyInfo = New DateValuePropertyInfo
      With PropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        ' Date.Today.Date is evaluated once, when this schema is built, so the default is the
        ' build day and not the day a row is created. A schema that outlives midnight keeps the
        ' earlier date as its default.
        DirectCast(PropertyInfo, DateValuePropertyInfo).DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With

      theSchema.Add(PropertyInfo)

      'Property: MODOPER (String)
      PropertyInfo = New StringValuePropertyInfo
      With PropertyInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        DirectCast(PropertyInfo, StringValuePropertyInfo).MaxLength = 20
        DirectCast(PropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With

      theSchema.Add(PropertyInfo)

      'Property: MODDATE (Date)
      PropertyInfo = New DateValuePropertyInfo
      ' ChangedOn has no default, unlike AddedOn.
      With PropertyInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With

      theSchema.Add(PropertyInfo)

      'Property: CONCURRENCY_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Required concurrency value defaulting to 0. Unlike the id columns its range is symmetric,
      ' -999999999999 to 999999999999, so negative values are within range.
      With PropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True      ' Never allow a null value
        DirectCast(PropertyInfo, LongValuePropertyInfo).DefaultValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = -999999999999
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With

      theSchema.Add(PropertyInfo)

      'Property: PARENT_ORDER_NO (String)
      PropertyInfo = New StringValuePropertyInfo
      ' Optional order number of up to 10 characters, with left padding, padding character "0" and
      ' prefix "1". This class only declares these padding rules in the property info and applies
      ' none of them itself.
      With PropertyInfo
        .Name = "ParentOrderNumber"
        .ColumnName = "PARENT_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Parent Order Number"
        .Description = "Parent Order Number"
        .IsValueType = True
        DirectCast(PropertyInfo, StringValuePropertyInfo).MaxLength = 10
        DirectCast(PropertyInfo, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
        DirectCast(PropertyInfo, StringValuePropertyInfo).PaddingCharacter = "0"c
        DirectCast(PropertyInfo, StringValuePropertyInfo).PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORDER_NO"
      End With

      theSchema.Add(PropertyInfo)

      'Property: IN_HONOR_OF (String)
      PropertyInfo = New StringValuePropertyInfo
      ' Free text of up to 80 characters. The property name and caption spell "Honour" while the
      ' column keeps IN_HONOR_OF, so a search by one spelling will miss the other.
      With PropertyInfo
        .Name = "InHonourOf"
        .ColumnName = "IN_HONOR_OF"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "In Honour Of"
        .Description = "In Honour Of"
        .IsValueType = True
        DirectCast(PropertyInfo, StringValuePropertyInfo).MaxLength = 80
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With

      theSchema.Add(PropertyInfo)

      'Property: FUND_RAISING_EVENT_MASTER_ID (Long)
      PropertyInfo = New LongValuePropertyInfo
      ' Marked read-only on both insert and update while AccessModifier stays ReadWrite; these are
      ' separate settings. The FundRaisingFunctionInfo relation joins on this column.
      With PropertyInfo
        .Name = "FundRaisingEventMasterId"
        .ColumnName = "FND_EVENT_MASTER_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "FundRaising Event Master Id"
        .Description = "FundRaising Event Master Id"
        .IsValueType = True
        .IsReadOnly().OnInsert = True
        .IsReadOnly().OnUpdate = True
        DirectCast(PropertyInfo, LongValuePropertyInfo).MinValue = 0
        DirectCast(PropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "BIGINT"
      End With

      theSchema.Add(PropertyInfo)

      '''''''''''''''''''''''''''''''''
      ''     Code References    ''
      '''''''''''''''''''''''''''''''''

      'CodeReference: REGISTRANT_TYPE_CODE
      Dim CodeReference As CodePropertyInfo
      ' Code references hold an AppCode selected by the Type and Subsystem parameters. All three
      ' here use Subsystem FND and differ only in Type.
      CodeReference = New CodePropertyInfo
      With CodeReference

        .Name = "RegistrantTypeCode"
        .ColumnName = "REGISTRANT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeReference
        .Type = GetType(AppCode)
        .Caption = "Registrant Type"
        .Description = "Registrant Type"
        ' RegistrantTypeCode is the only one of the three code references that is required.
        .IsRequired = True      ' Never allow a null value
        .AccessModifier = AccessModifiers.ReadWrite

        .Parameters.Add(New CodeParameter("Type", "REGISTRANT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))

      End With

      theSchema.Add(CodeReference)

      'CodeReference: REGISTRANT_RELATIONSHIP_CODE
      CodeReference = New CodePropertyInfo
      With CodeReference

        .Name = "RegistrantRelationshipCode"
        .ColumnName = "REGISTRANT_RELATIONSHIP_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeReference
        .Type = GetType(AppCode)
        .Caption = "Registrant Relationship"
        .Description = "Registrant Relationship"
        .AccessModifier = AccessModifiers.ReadWrite

        .Parameters.Add(New CodeParameter("Type", "REGISTRANT_RELATIONSHIP", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))

      End With

      theSchema.Add(CodeReference)

      'CodeReference: REGISTRANT_CLASS_CODE
      CodeReference = New CodePropertyInfo
      With CodeReference

        .Name = "RegistrantClassCode"
        .ColumnName = "REGISTRANT_CLASS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeReference
        .Type = GetType(AppCode)
        .Caption = "Registrant Class"
        .Description = "Registrant Class"
        .AccessModifier = AccessModifiers.ReadWrite

        .Parameters.Add(New CodeParameter("Type", "REGISTRANT_CLASS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))

      End With

      theSchema.Add(CodeReference)

      '''''''''''''''''''''''''''''''''
      ''     Relations    ''
      '''''''''''''''''''''''''''''''''

      'Relation: FundRaisingEventRegistrantInfo
      Dim rp As ListPropertyInfo
      ' Each relation is optional and single-valued (MinOccurs 0, MaxOccurs 1) and joins through
      ' one RelationshipPair that names the same property on both sides, with
      ' ValuePropogationFlags.ToChildren. The local name must match a value property declared
      ' above, here FundRaisingEventRegistrantId.
      rp = New ListPropertyInfo
      With rp
        .Name = "FundRaisingEventRegistrantInfo"
        .Type = GetType(IFundRaisingEventRegistrant)
        .PropertyType = PropertyTypeEnum.RelationReference
        .Caption = "FundRaising Event Registrant Info"
        .Description = "FundRaising Event Registrant Info"
        .IsValueType = False
        ' Target collection interface and item Type are a plural/singular pair; change them
        ' together.
        .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRegistrants)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "FundRaisingEventRegistrantId", True, ValuePropogationFlags.ToChildren))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.ReadWrite
      End With

      theSchema.Add(rp)

      'Relation: FundRaisingEventProductInfo
      Dim rp2 As ListPropertyInfo
      rp2 = New ListPropertyInfo
      With rp2
        .Name = "FundRaisingEventProductInfo"
        .Type = GetType(IFundRaisingEventProduct)
        .PropertyType = PropertyTypeEnum.RelationReference
        .Caption = "FundRaising Event Product Info"
        .Description = "FundRaising Event Product Info"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Keyed by FundRaisingEventProductId, which is declared above without IsRequired.
        .Relationship.Add(New RelationshipPair("FundRaisingEventProductId", "FundRaisingEventProductId", True, ValuePropogationFlags.ToChildren))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.ReadWrite
      End With

      theSchema.Add(rp2)

      'Relation: FundRaisingFunctionInfo
      Dim rp3 As ListPropertyInfo
      ' Named FundRaisingFunctionInfo but typed to the event master interface and keyed by
      ' FundRaisingEventMasterId, the read-only column declared above.
      rp3 = New ListPropertyInfo
      With rp3
        .Name = "FundRaisingFunctionInfo"
        .Type = GetType(IFundRaisingEventMaster)
        .PropertyType = PropertyTypeEnum.RelationReference
        .Caption = "FundRaising Function Info"
        .Description = "FundRaising Function Info"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.ToChildren))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.ReadWrite
      End With

      theSchema.Add(rp3)

      'Relation: FundRaisingEventInfo
      Dim rp4 As ListPropertyInfo
      ' Named FundRaisingEventInfo but typed to IFundRaisingEventDetail and keyed by
      ' FundRaisingEventDetailId.
      rp4 = New ListPropertyInfo
      With rp4
        .Name = "FundRaisingEventInfo"
        .Type = GetType(IFundRaisingEventDetail)
        .PropertyType = PropertyTypeEnum.RelationReference
        .Caption = "FundRaising Event Info"
        .Description = "FundRaising Event Info"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ToChildren))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.ReadWrite
      End With

      theSchema.Add(rp4)

      ' The schema is registered only after every column, code reference and relation has been
      ' added to it.
      Schemas.Add(theSchema)

    End Sub

#End Region

    ''' <summary>
    ''' Shared, so binding code can get the column descriptors without an instance. It resolves the
    ''' concrete item type and prefers that type's own public static PropertyDescriptors method,
    ''' which FlattenHierarchy also finds on base classes. If there is none, it falls back to
    ''' TypeDescriptor.GetProperties on the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim theMethod As System.Reflection.MethodInfo

      ' If no concrete type is mapped to the interface, theType is Nothing and the GetMethod call
      ' below throws a NullReferenceException.
      Dim theType As System.Type = CALNENIX.[Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventRegistrantDetail))
      theMethod = theType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

      If theMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(theType)
      Else
        ' Invoke with Nothing as both target and arguments calls the static, parameterless method.
        ' A result that isn't a PropertyDescriptorCollection throws on the DirectCast, while a
        ' Nothing result is returned as Nothing.
        Return DirectCast(theMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
