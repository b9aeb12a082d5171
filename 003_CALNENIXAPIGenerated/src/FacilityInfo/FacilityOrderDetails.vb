' Holds a bindable, serializable list of facility order detail business objects and describes how
' they map to the FAC_ORDER_DETAIL table. InitializeClass resolves the list and item types from
' their interfaces, and InitializeSchema reads the list interface to build the column, code and
' child-list metadata that the base collection uses. Fill loads rows by the two key columns,
' OrderNumber and OrderLineNumber. Typed Item, Add, AddNew, CreateNew and Remove members wrap the
' base collection's untyped members. PropertyDescriptors exposes the item type's properties to
' data binding without needing an instance.
Option Explicit On
Option Strict On

Namespace FacilityInfo
''' <summary>
''' A collection of FacilityOrderDetail objects.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of FacilityOrderDetail objects.")> _
<System.ComponentModel.ListBindable(True)> _
Public Class FacilityOrderDetails
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails

  ''' <summary>
  ''' Parameterless constructor; all setup is left to the base collection.
  ''' </summary>
  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' Builds a collection scoped to an organisation and organisation unit, which are passed straight
  ''' to the base constructor.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' Builds a collection that is a named child of another business object, as used for list
  ''' properties like the one declared in InitializeSchema.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

    MyBase.New(Name, ParentObject)

  End Sub

  ''' <summary>
  ''' Deserialization constructor, used together with the Serializable attribute so the base class
  ''' can restore its state from the SerializationInfo.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Sets identity and type information that later members depend on. InitializeSchema reads
  ''' _ListInterface, so this must have run before the schema is built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' A name supplied through the Name/ParentObject constructor is kept; only an empty name falls
    ' back to the default.
    If Me.Name.Length = 0 Then
      Me.Name = "FacilityOrderDetails"
    End If

    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo
    Me._ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetails)
    ' The concrete list and item classes are looked up from their interfaces at runtime, so Add,
    ' AddNew and CreateNew work with whatever type the application registers for each interface.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetail)
    Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

  End Sub

  ''' <summary>
  ''' Returns Nothing instead of throwing when the index is out of range. With 3 items, indexes 0 to
  ''' 2 return items, while 3 or -1 return Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityOrderDetail Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails.Item
    Get
      ' The And operator evaluates both bounds checks; neither comparison has side effects, so the
      ' result is the same as short-circuiting.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), CALNENIX.API.FacilityInfo.IFacilityOrderDetail)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads the rows for one order line. The two filter entries match the columns given KeyPosition
  ''' 1 and 2 in InitializeSchema.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)

    ' Reset clears criteria left from an earlier Fill, so only these two conditions apply. Without
    ' it, old filters could narrow or conflict with the new query.
    Me.Filter.Reset()
    Me.Filter.Add("OrderNumber", OrderNumber)
    ' The filter takes strings, so the line number is converted first; for example, 5 becomes "5".
    Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
    Me.Fill()

  End Sub

  ''' <summary>
  ''' Adds an existing item through the base collection and returns the index the item is expected
  ''' to occupy.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetail) As Integer Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails.Add

    MyBase.Add(Item)

    ' Assumes the item was appended at the end. If there were 2 items before the call, Count is
    ' now 3 and the method returns 2.
    Return Me.Count - 1

  End Function

  ''' <summary>
  ''' Goes through the BindingList(Of IBusinessObject) AddNew, which creates a new item, adds it to
  ''' the list and raises the binding list's notifications. The result is then cast to the item
  ''' interface.
  ''' </summary>
  Public Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetail Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails.AddNew

    Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.FacilityInfo.IFacilityOrderDetail)

  End Function

  ''' <summary>
  ''' Creates an item with the base factory and sets its new-object flag. Unlike AddNew, it does not
  ''' go through BindingList.AddNew.
  ''' </summary>
  Public Overloads Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetail Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails.CreateNew

    Dim obj As CALNENIX.API.Core.IBusinessObject

    obj = MyBase.BaseCreateNew()
    ' Marks the object as newly created so the base class can tell it apart from rows loaded by
    ' Fill.
    obj.IsNewObjectFlag = True

    Return CType(obj, CALNENIX.API.FacilityInfo.IFacilityOrderDetail)

  End Function

  ''' <summary>
  ''' Typed wrapper that passes the item to the base collection's Remove.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetail) Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetails.Remove

    MyBase.Remove(Item)

  End Sub

  ''' <summary>
  ''' Builds a single schema for this list and registers it with the base collection. It maps each
  ''' item property to a column, type, caption and validation rules, and declares one composite
  ''' child list.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim schema As CALNENIX.API.Core.ISchema
    Dim vpListProperty As CALNENIX.API.Core.ListPropertyInfo
    Dim vpNumericProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
    Dim vpStringProperty As CALNENIX.API.Core.StringValuePropertyInfo
    Dim vpDateTimeProperty As CALNENIX.API.Core.DateValuePropertyInfo
    Dim vpLongProperty As CALNENIX.API.Core.LongValuePropertyInfo
    Dim codeProperty As CALNENIX.API.Core.CodePropertyInfo

    schema = New CALNENIX.API.Core.Schema()
    ' Reads _ListInterface, which InitializeClass must already have set; otherwise the FullName
    ' access would fail.
    schema.Name = Me._ListInterface.FullName
    schema.ItemCaption = "Facility Order Detail"
    schema.TableName = "FAC_ORDER_DETAIL"
    schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

    vpStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
    With vpStringProperty
      .Name = "OrderNumber"
      .ColumnName = "ORDER_NO"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      ' OrderNumber is the first part of the key, and OrderLineNumber is the second. These are the
      ' same two values that Fill filters on.
      .KeyPosition = 1
      .MaxLength = 10
      ' The value is padded on the left with "0" up to MaxLength 10, and the padding settings also
      ' carry a prefix of "1".
      .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "ORDER_NO"
    End With
    schema.Add(vpStringProperty)

    vpNumericProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With vpNumericProperty
      .Name = "OrderLineNumber"
      .ColumnName = "ORDER_LINE_NO"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Line"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      ' Val parses the text to a Double, and CInt turns it into an Integer, so the allowed range
      ' here is -999 to 999. The same pattern sets the other integer ranges below.
      .MinValue = CInt(Val("-999"))
      .MaxValue = CInt(Val("999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "numeric"
    End With
    schema.Add(vpNumericProperty)

    vpStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
    With vpStringProperty
      .Name = "FacilityMasterCustomer"
      .ColumnName = "FACILITY_MAST_CUST"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Facility ID"
      .Description = "This value property displays the facility customer ID."
      .IsValueType = True
      .IsRequired = True
      ' The maximum length comes from a runtime application parameter instead of a constant, so it
      ' can differ between installations.
      .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      ' The prefix is built from a character code rather than a literal, while padding is on the
      ' left with "0" and the value is forced to uppercase.
      .PaddingPrefix = ChrW(&H25)
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "CUSTOMER_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    schema.Add(vpStringProperty)

    vpNumericProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With vpNumericProperty
      .Name = "FacilitySubCustomer"
      .ColumnName = "FACILITY_SUB_CUST"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sub ID"
      .Description = "This value property displays the facility subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = CInt(Val("-999"))
      .MaxValue = CInt(Val("999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "SUB_SEQUENCE"
    End With
    schema.Add(vpNumericProperty)

    vpNumericProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With vpNumericProperty
      .Name = "SetupTime"
      .ColumnName = "SETUP_TIME"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Setup Time"
      .Description = "This value property displays the time scheduled to setup the facility."
      .IsValueType = True
      .IsRequired = True
      ' New rows default to 30. BreakdownTime below uses the same default and range.
      .DefaultValue = CInt(Val("30"))
      .MinValue = CInt(Val("-999"))
      .MaxValue = CInt(Val("999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "numeric"
    End With
    schema.Add(vpNumericProperty)

    vpDateTimeProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
    With vpDateTimeProperty
      .Name = "StartDate"
      .ColumnName = "START_DATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Begin Date"
      .Description = "This value property displays the start date."
      .IsValueType = True
      .IsRequired = True
      ' The default is read from the server clock when InitializeSchema runs, so the stored
      ' default stays fixed at the moment the schema was built.
      .DefaultValue = [Global].App.ServerDateTime
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "datetime"
      .IsAvailableforAdvancedSearch = True
    End With
    schema.Add(vpDateTimeProperty)

    vpDateTimeProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
    With vpDateTimeProperty
      .Name = "EndDate"
      .ColumnName = "END_DATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "End Date"
      .Description = "This value property displays the end date."
      .IsValueType = True
      .IsRequired = True
      ' Defaults to one hour after the same server time. For example, a server time of 10:00 gives
      ' a default StartDate of 10:00 and EndDate of 11:00.
      .DefaultValue = [Global].App.ServerDateTime.AddHours(1.0#)
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "datetime"
    End With
    schema.Add(vpDateTimeProperty)

    vpNumericProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With vpNumericProperty
      .Name = "BreakdownTime"
      .ColumnName = "BREAKDOWN_TIME"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Breakdown Time"
      .Description = "This value property displays the time scheduled to breakdown the facility."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = CInt(Val("30"))
      .MinValue = CInt(Val("-999"))
      .MaxValue = CInt(Val("999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "numeric"
    End With
    schema.Add(vpNumericProperty)

    vpNumericProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With vpNumericProperty
      .Name = "ExpectedAttendance"
      .ColumnName = "EXPECTED_ATTENDANCE"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Expected Attendance"
      .Description = "This value property displays the expected attendance."
      .IsValueType = True
      .IsRequired = True
      .MinValue = CInt(Val("-999"))
      .MaxValue = CInt(Val("999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "numeric"
    End With
    schema.Add(vpNumericProperty)

    vpStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
    With vpStringProperty
      ' AddedBy is required, but AddedOn, ChangedBy and ChangedOn are not. All four audit columns
      ' are upper-cased where they are strings and limited to 20 characters.
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "USER_ID"
    End With
    schema.Add(vpStringProperty)

    vpDateTimeProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
    With vpDateTimeProperty
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "datetime"
    End With
    schema.Add(vpDateTimeProperty)

    vpStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
    With vpStringProperty
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "USER_ID"
    End With
    schema.Add(vpStringProperty)

    vpDateTimeProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
    With vpDateTimeProperty
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "datetime"
    End With
    schema.Add(vpDateTimeProperty)

    ' ConcurrencyId is declared as Long because its maximum, 999999999999, is far larger than the
    ' Integer maximum of 2147483647.
    vpLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo()
    With vpLongProperty
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = CLng(Val("0"))
      .MaxValue = CLng(Val("999999999999"))
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .TypeRef = "CONCURRENCY_ID"
    End With
    schema.Add(vpLongProperty)

    ' Code properties hold an AppCode instead of a plain value. The Subsystem and Type parameters
    ' select which code set applies: FAC / FACILITY_ROOM_ID here, and FAC / CONFIGURATION for
    ' ConfigurationCode.
    codeProperty = New CALNENIX.API.Core.CodePropertyInfo
    With codeProperty
      .Name = "FacilityRoomId"
      .ColumnName = "FACILITY_ROOM_ID"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Room Number"
      .Description = "Room Number"
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FAC", False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FACILITY_ROOM_ID", False))
    End With
    schema.Add(codeProperty)

    codeProperty = New CALNENIX.API.Core.CodePropertyInfo
    With codeProperty
      .Name = "ConfigurationCode"
      .ColumnName = "CONFIGURATION_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Configuration"
      .Description = "Configuration"
      .IsRequired = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FAC", False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CONFIGURATION", False))
    End With
    schema.Add(codeProperty)

    ' Declares the child list of meeting room schedule masters. It is linked by composite
    ' relationship, with automatic insert and delete enabled.
    vpListProperty = New CALNENIX.API.Core.ListPropertyInfo()
    With vpListProperty
      .Name = "MeetingRoomScheduleMasters"
      .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Meeting Room Schedule Masters"
      .Description = "This list property displays the meeting room schedule masters."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Each pair links a property of this item to the property of the same name on the child
      ' items. Ten properties are linked: the order key, the customer IDs, the room, the dates,
      ' the configuration, and the setup and breakdown times. All pairs use the AlwaysClear
      ' propagation flag.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityRoomId", "FacilityRoomId", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("StartDate", "StartDate", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("EndDate", "EndDate", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ConfigurationCode", "ConfigurationCode", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SetupTime", "SetupTime", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("BreakdownTime", "BreakdownTime", True, CALNENIX.Enumerations.ValuePropogationFlags.AlwaysClear))
      .Relationship.AutoInsert = True
      .Relationship.AutoDelete = True
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicPermission
    End With
    schema.Add(vpListProperty)

    ' Registers the finished schema; until this call the collection has no schema built by this
    ' method.
    Me.Schemas.Add(schema)

  End Sub

  ''' <summary>
  ''' Shared entry point for data binding that describes the item type's properties, not the
  ''' collection's. It lets tools get column information without creating a collection.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    Dim oMethod As System.Reflection.MethodInfo
    ' Resolves the registered concrete item class, so the result follows whichever type the
    ' application maps to the item interface.
    Dim TypeForInterface As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetail))

    ' Looks for a public static PropertyDescriptors method on that class, including one inherited
    ' from a base class, because FlattenHierarchy is set.
    oMethod = TypeForInterface.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    ' If no such method exists, the standard component-model descriptors for the type are
    ' returned.
    If oMethod Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(TypeForInterface)
    Else
      ' Otherwise the shared method is invoked with no target instance and no arguments, and its
      ' result is returned.
      Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If

  End Function

End Class
End Namespace
