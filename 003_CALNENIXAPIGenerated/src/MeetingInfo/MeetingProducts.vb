' A typed, bindable collection of meeting product items, with the schema that describes each
' item's properties against the MTG_PRODUCT table. The constructors only forward to
' BusinessObjectCollection, and InitializeClass then sets the collection's name, namespace and
' list and item interfaces, resolving their concrete classes through [Global].App.
' InitializeSchema reads _ListInterface for the schema name, so it depends on InitializeClass
' having assigned that field first. Fill(ProductId) only prepares Filter and hands the load to the
' base Fill. Item, Add, AddNew, CreateNew and Remove wrap base members so callers work with
' IMeetingProduct rather than untyped objects, while GetRegistrants is left for a derived class to
' supply.
#Region " Imports "

Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

#End Region

Namespace MeetingInfo

#Region " Meeting Products Collection "

  ''' <summary>
  ''' A collection of MeetingProduct objects.
  ''' </summary>
  <Serializable()> _
  <ComponentModel.Bindable(True)> _
  <ComponentModel.Description("A collection of MeetingProduct objects.")> _
  <ComponentModel.ListBindable(True)> _
  Public Class MeetingProducts
    Inherits BusinessObjectCollection
    Implements IMeetingProducts

#Region " Constructors "

    ''' <summary>
    ''' Initializes an instance of the object.
    ''' </summary>
    ''' <remarks>Typically called via inheritance from derived constructors.</remarks>
    Public Sub New()

      ' Delegates entirely to the base constructor. All per-type setup for this collection (name,
      ' namespace, interfaces, schema) is done in the overrides below, not in any constructor, so
      ' an added constructor needs no extra initialization code of its own.
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Initializes an instance of the object.
    ''' </summary>
    ''' <param name="OrgId">The user's organization ID.</param>
    ''' <param name="OrgUnitId">The user's organization unit ID.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' Passes the organization and organization unit IDs through to the base unchanged. This
      ' class neither stores nor checks them.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Initializes an instance of the object.
    ''' </summary>
    ''' <param name="Name">The name to assign to the object (for logging and tracing purposes).</param>
    ''' <param name="ParentObject">A reference to the object's parent object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      ' The Name given here is what InitializeClass later checks. A non-empty name is kept, and
      ' only an empty one is replaced with the default "MeetingProducts". ParentObject is passed
      ' to the base as is.
      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Initializes an instance of the object with serialization data.
    ''' </summary>
    ''' <param name="info">The serialization info necessary to restore state.</param>
    ''' <param name="context">The streaming context associated with the current call.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                   ByVal context As Runtime.Serialization.StreamingContext)

      ' Deserialization constructor that goes with the Serializable attribute on the class.
      ' Restoring the collection's state is left wholly to the base, and no field declared in this
      ' class is read back here.
      MyBase.New(info, context)

    End Sub

#End Region

#Region " Object Functionality "

    ''' <summary>
    ''' Initializes the object at the conclusion of the constructor call.
    ''' </summary>
    ''' <remarks>Typically, this procedure is overridden in the generated layer of the API object.</remarks>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is overwritten. A name supplied through the (Name, ParentObject)
      ' constructor therefore survives, while the other constructors leave the default
      ' "MeetingProducts" in place.
      If Name.Length = 0 Then
        ' Assign a default name to the object.
        Name = "MeetingProducts"
      End If
      ' Assign the default namespace to the object.
      CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo

      ' Assign the default list and item interfaces.
      _ListInterface = GetType(IMeetingProducts)
      ' The concrete list class is not referenced directly. It is looked up from the interface
      ' through the application's interface-to-type mapping, so replacing the mapped class changes
      ' _ListType without any edit here.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      ' The item interface set here is what the typed members rely on. Item, AddNew and CreateNew
      ' all convert base results to IMeetingProduct, so whatever the base produces for this
      ' collection must implement that interface, or the conversions throw InvalidCastException.
      _ItemInterface = GetType(IMeetingProduct)
      ' The same interface-to-type lookup that the shared PropertyDescriptors function does
      ' independently for IMeetingProduct. Both therefore resolve to the same concrete item class
      ' as long as the application mapping is unchanged.
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Returns a reference to the indexed object.
    ''' </summary>
    ''' <param name="nIndex">An integer specifying the index of the object to return.</param>
    ''' <value></value>
    ''' <returns>The indexed object.</returns>
    ''' <remarks>This property returns Nothing if the index is invalid.</remarks>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingProduct Implements IMeetingProducts.Item

      Get

        ' An index out of range returns Nothing instead of throwing, so callers must test the
        ' result. With three items, for example, nIndex 2 returns the last item, while 3 or -1
        ' return Nothing. Both comparisons are evaluated because And does not short-circuit, but
        ' neither has side effects, so the result is the same.
        If nIndex >= 0 And nIndex < Items.Count Then

          ' CType on the base element throws InvalidCastException if something other than an
          ' IMeetingProduct was placed in the underlying list. Add and AddNew in this class only
          ' put IMeetingProduct instances there.
          Return CType(MyBase.Item(nIndex), IMeetingProduct)

        Else

          ' Nothing is the only out-of-range signal this property gives. It is also what a caller
          ' gets for every index when the collection is empty.
          Return Nothing

        End If

      End Get

    End Property

#End Region

#Region " Load Functions "

    ''' <summary>
    ''' Fills the collection with its child objects given the specified criteria.
    ''' </summary>
    ''' <param name="ProductId">The meeting product</param>
    ''' <remarks></remarks>
    Public Overloads Overridable Sub Fill(ByVal ProductId As Int64) Implements IMeetingProducts.Fill

      ' Clears every criterion already held in Filter, so only the ProductId condition added next
      ' applies to this load. Without the reset, criteria from an earlier Fill or from other
      ' callers would still be in Filter when the base Fill runs.
      Filter.Reset()

      ' The key is the schema property name "ProductId", not the column name PRODUCT_ID, and the
      ' value is passed as a string. For example, ProductId 12345 is added as "12345". Negative or
      ' zero values are not rejected here, even though the schema's MinValue for ProductId is 0.
      Filter.Add("ProductId", CStr(ProductId))

      ' The parameterless Fill inherited from the base does the actual load. This overload only
      ' prepares Filter for it, so the steps must stay in order: reset, add the criterion, then
      ' fill.
      Fill()

    End Sub

#End Region

#Region " Collection Functions "

    ''' <summary>
    ''' Adds an object to the collection.
    ''' </summary>
    ''' <param name="Item">A reference to the object to add to the collection.</param>
    ''' <returns>Zero-based integer identifying the location of the item in the collection list.</returns>
    ''' <remarks>This method can also be used to copy objects from one collection to another.</remarks>
    Public Function Add(ByVal Item As IMeetingProduct) As Integer Implements IMeetingProducts.Add

      ' The reference passed in is what goes into the list, which is how the same item can be
      ' copied from another collection. The base Add returns nothing that is used here, so the
      ' position is worked out afterwards from Count.
      MyBase.Add(Item)

      ' The result assumes the base appends at the end. With two items already present, Count
      ' becomes 3 after the add and 2 is returned. If the base ever inserted elsewhere, this index
      ' would be wrong.
      Return Count - 1

    End Function

    ''' <summary>
    ''' Adds a new item to the collection.
    ''' </summary>
    ''' <returns>A reference to the new item.</returns>
    Public Shadows Function AddNew() As IMeetingProduct Implements IMeetingProducts.AddNew

      ' Shadows hides the base AddNew instead of overriding it. A caller holding this collection
      ' through a base-class reference still gets the untyped base method, and only calls through
      ' this type or IMeetingProducts get the IMeetingProduct result. DirectCast throws if the
      ' created item does not implement that interface.
      Return DirectCast(MyBase.AddNew(), IMeetingProduct)

    End Function

    ''' <summary>
    ''' Creates a new instance of the item and returns a reference to the new item.
    ''' </summary>
    ''' <returns>A new instance of the item to be handled BY reference.</returns>
    ''' <remarks>The new item is NOT added to the collection list.</remarks>
    Public Function CreateNew() As IMeetingProduct Implements IMeetingProducts.CreateNew

      ' Unlike AddNew, nothing is put into the list. The caller owns the returned object and must
      ' call Add explicitly if it should become part of this collection.
      Dim BaseItem As IBusinessObject

      ' BaseCreateNew is the base's factory for an item instance of this collection's item type.
      BaseItem = MyBase.BaseCreateNew

      ' The object is marked as new before it is returned, so code that later adds it to a
      ' collection sees an unsaved object rather than one loaded from storage.
      BaseItem.IsNewObjectFlag = True

      ' DirectCast requires the created object to really implement IMeetingProduct. No conversion
      ' is tried, and a mismatch throws InvalidCastException.
      Return DirectCast(BaseItem, IMeetingProduct)

    End Function

    ''' <summary>
    ''' Removes an object from the internal list of this collection.
    ''' </summary>
    ''' <param name="Item">A reference to the object to be removed.</param>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(ByVal Item As IMeetingProduct) Implements IMeetingProducts.Remove

      ' Shadows again. Removal through a base-class reference bypasses this typed signature,
      ' though it still reaches the same base Remove. Only the type of the parameter differs.
      MyBase.Remove(Item)

    End Sub

#End Region

#Region " Meeting Product Data Functions "

    ''' <summary>
    ''' Retrieves Registrant Data for ACS
    ''' </summary>
    ''' <returns>Dataset containing the registrants data.</returns>
    ''' <remarks>This function not implemented in the generated layer.  It must be implemented in the base layer.</remarks>
    Public Overridable Function GetRegistrants(ByVal ProductId As Int64, ByVal LineStatus As String, ByVal ShowBadges As Boolean) As DataSet Implements IMeetingProducts.GetRegistrants

      ' This member always throws, whatever arguments it gets. Its three parameters are never read
      ' here, and it is Overridable so that a derived class can replace it and return the DataSet.
      ' Any caller that reaches this version gets NotImplementedException.
      Throw New NotImplementedException(" GetRegistrants is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

#End Region

#Region " Schema "

    ''' <summary>
    ''' Defines the property schema for this object.
    ''' </summary>
    ''' <remarks>This method is called once during the construction of a business object type.</remarks>
    Protected Overrides Sub InitializeSchema()

      ' Builds one Schema object describing every property of the item type. The .Add calls below
      ' run in a fixed sequence, which sets the order of properties in the schema. Properties with
      ' a ColumnName map to MTG_PRODUCT columns, and those near the end without one are described
      ' as transient.
      Dim oSchema As Schema

      ' Instantiate the schema.
      oSchema = New Schema

      ' Assign name, caption, and table information.
      oSchema.Name = _ListInterface.FullName
      ' ItemCaption is the singular display label for one item, while the schema's Name is the
      ' interface's full type name, taken from _ListInterface.
      oSchema.ItemCaption = "Meeting Product"
      ' Every property given a ColumnName below is a column of this one table. Values for child
      ' lists come from other collections through their relationships, not from this table.
      oSchema.TableName = "MTG_PRODUCT"
      ' The data source is declared as a table, not another kind of database object.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Add the property schema to the base schema.
      With oSchema

        ' ProductId is the key, being the only property here given a KeyPosition. It is required
        ' and read-only on update, so it is set when a row is inserted and cannot change
        ' afterwards. Its range runs from 0 to twelve nines, and it is one of the few properties
        ' offered for advanced search.
        Dim prpProductId As New LongValuePropertyInfo
        With prpProductId
          .Name = "ProductId"
          .ColumnName = "PRODUCT_ID"
          .Type = GetType(Int64)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Product ID"
          .Description = "This value property displays the product ID."
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 1
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
          .IsAvailableforAdvancedSearch = True
        End With
        ' ProductId is added first. Many of the child-list relationships further down match on it,
        ' so those lists depend on it being filled for the item.
        .Add(prpProductId)

        '
        ' Meeting Tab
        '

        Dim prpStartDate As New DateValuePropertyInfo
        ' StartDate is required, and its default is the server's date with the time part dropped.
        ' That default is computed once, when this schema is built, not each time a new item is
        ' created. For example, a schema built on one day keeps offering that day's date to items
        ' created after midnight.
        With prpStartDate
          .Name = "StartDate"
          .ColumnName = "START_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Begin Date && Time"
          .Description = "This value property displays the meeting start date."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = [Global].App.ServerDateTime.Date
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        ' StartDate and EndDate are each checked only against their own required and default
        ' rules. Nothing in this schema relates one date to the other.
        .Add(prpStartDate)


        ' Same rules as StartDate: required, with the server date captured when the schema is
        ' built. The caption says "date & time", yet the default holds only the date part.
        Dim prpEndDate As New DateValuePropertyInfo
        With prpEndDate
          .Name = "EndDate"
          .ColumnName = "END_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "End Date && Time"
          .Description = "This value property displays the meeting end date."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = [Global].App.ServerDateTime.Date
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpEndDate)

        ' The variable names are crossed with the properties they define. What the schema uses is
        ' the .Name assignment, so this block defines ToleranceBefore, and the next block defines
        ' ToleranceAfter. Both are optional, have no default, and accept whole values from -99 to
        ' 99.
        Dim prpToleranceAfter As New IntegerValuePropertyInfo
        With prpToleranceAfter
          .Name = "ToleranceBefore"
          .ColumnName = "TOLERANCE_BEFORE"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Tolerance Before"
          .Description = "This value property displays the tolerance before."
          .IsValueType = True
          .MinValue = -99
          .MaxValue = 99
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpToleranceAfter)

        ' Defines ToleranceAfter, despite the variable's name. Its range and type match
        ' ToleranceBefore exactly.
        Dim prpToleranceBefore As New IntegerValuePropertyInfo
        With prpToleranceBefore
          .Name = "ToleranceAfter"
          .ColumnName = "TOLERANCE_AFTER"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Tolerance After"
          .Description = "This value property displays the tolerance after."
          .IsValueType = True
          .MinValue = -99
          .MaxValue = 99
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpToleranceBefore)

        '
        ' Registration Tab
        '

        Dim prpLastRegistration As New DateValuePropertyInfo
        ' The last registration date is required and defaults to the server date captured when the
        ' schema is built, the same as the meeting dates.
        With prpLastRegistration
          .Name = "LastRegistrationDate"
          .ColumnName = "LAST_REGISTRATION_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Last Registration"
          .Description = "This value property displays the last date of registration."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = [Global].App.ServerDateTime.Date
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpLastRegistration)

        ' The last refund date follows the same required, date-only default rule as the last
        ' registration date.
        Dim prpLastRefund As New DateValuePropertyInfo
        With prpLastRefund
          .Name = "LastRefundDate"
          .ColumnName = "LAST_REFUND_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Last Refund"
          .Description = "This value property displays the last date of refund."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = [Global].App.ServerDateTime.Date
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpLastRefund)

        ' Capacity defaults to 99999, which is also its MaxValue, so a new product starts at the
        ' top of its allowed range of 0 to 99999.
        Dim prpCapacity As New IntegerValuePropertyInfo
        With prpCapacity
          .Name = "Capacity"
          .ColumnName = "CAPACITY"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Capacity"
          .Description = "This value property displays the capacity."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 99999
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpCapacity)

        ' Registrations is read-only on both insert and update, so callers cannot set it through
        ' this object. Its value only arrives from data that is loaded, and new items start at the
        ' default of 0.
        Dim prpRegisteration As New IntegerValuePropertyInfo
        With prpRegisteration
          .Name = "Registrations"
          .ColumnName = "REGISTRATIONS"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Registered"
          .Description = "This value property displays the registrations."
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnInsert = True
          .IsReadOnly.OnUpdate = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpRegisteration)

        ' FillDate has the same read-only-on-insert-and-update rule as Registrations. It is
        ' optional and has no default.
        Dim prpFillDate As New DateValuePropertyInfo
        With prpFillDate
          .Name = "FillDate"
          .ColumnName = "FILL_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Fill Date"
          .Description = "This value property displays the fill date."
          .IsValueType = True
          .IsReadOnly.OnInsert = True
          .IsReadOnly.OnUpdate = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpFillDate)

        ' The wait list capacity is required and defaults to 0, within a range of 0 to 99999.
        Dim prpWaitListCapacity As New IntegerValuePropertyInfo
        With prpWaitListCapacity
          .Name = "WaitListCapacity"
          .ColumnName = "WAIT_LIST_CAPACITY"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Wait List Capacity"
          .Description = "This value property displays the wait list capacity."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpWaitListCapacity)

        ' Like Registrations, the count of people on the wait list is read-only on insert and
        ' update, defaults to 0, and stays within 0 to 99999.
        Dim prpWaitListRegistrations As New IntegerValuePropertyInfo
        With prpWaitListRegistrations
          .Name = "WaitListRegistrations"
          .ColumnName = "WAIT_LIST_REGISTRATIONS"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Current Wait List"
          .Description = "This value property displays those already registered on the wait list."
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnInsert = True
          .IsReadOnly.OnUpdate = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpWaitListRegistrations)

        ' MaxTickets is the only numeric count here whose MinValue is 1. Zero is outside its
        ' range, so the default of 1 is the smallest valid value.
        Dim prpMaxTickets As New IntegerValuePropertyInfo
        With prpMaxTickets
          .Name = "MaxTickets"
          .ColumnName = "MAX_TICKETS"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Tickets"
          .Description = "This value property displays the maximum amount of tickets."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 1
          .MinValue = 1
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpMaxTickets)

        '
        ' Advanced Tab
        '

        Dim prpCoordinator As New StringValuePropertyInfo
        ' Coordinator uses the same format rules as the other CUSTOMER_ID properties here
        ' (Committee and FacilityMasterCustomer). Its maximum length comes from the runtime
        ' CustomerIDLength parameter, it is forced to upper case, and it is padded on the left
        ' with '0' with an empty prefix. The length limit is read when the schema is built, so a
        ' later change to that parameter does not reach an already built schema.
        With prpCoordinator
          .Name = "Coordinator"
          .ColumnName = "COORDINATOR"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Coordinator"
          .Description = "This value property displays the coordinator."
          .IsValueType = True
          .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = CapitalizationRuleEnum.AllCaps
          .PaddingDirection = StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(prpCoordinator)

        ' Committee follows exactly the same length, capitalization and zero-padding rules as
        ' Coordinator, with the length taken from the same runtime parameter.
        Dim prpCommittee As New StringValuePropertyInfo
        With prpCommittee
          .Name = "Committee"
          .ColumnName = "COMMITTEE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Committee"
          .Description = "This value property displays the committee."
          .IsValueType = True
          .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = CapitalizationRuleEnum.AllCaps
          .PaddingDirection = StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(prpCommittee)

        ' The multi-day ID is a product-code string with a fixed limit of 24 characters. It has no
        ' capitalization or padding rule, unlike the customer ID properties.
        Dim prpMultiDayId As New StringValuePropertyInfo
        With prpMultiDayId
          .Name = "MultiDayId"
          .ColumnName = "MULTI_DAY_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Multi-Day"
          .Description = "This value property displays the multi-day ID."
          .IsValueType = True
          .MaxLength = 24
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(prpMultiDayId)

        ' Uses the same 24-character PRODUCT_CODE rules as MultiDayId.
        Dim prpRepeatedEventId As New StringValuePropertyInfo
        With prpRepeatedEventId
          .Name = "RepeatedEventId"
          .ColumnName = "REPEATED_EVENT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Repeated Event"
          .Description = "This value property displays the repeated event ID."
          .IsValueType = True
          .MaxLength = 24
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(prpRepeatedEventId)

        ' A YES_NO flag with a default of False. Like the other flags below, it is typed as
        ' Boolean in the schema while its TypeRef names the YES_NO data type.
        Dim prpAllowSessionConflictFlag As New BooleanValuePropertyInfo
        With prpAllowSessionConflictFlag
          .Name = "AllowSessionConflictFlag"
          .ColumnName = "ALLOW_SESSION_CONFLICT_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Allow Registration Time Conflicts"
          .Description = "This value property allows for the setting of the Allow Session Conflict flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpAllowSessionConflictFlag)

        ' Defaults to False and, unlike the neighbouring flags, is available for advanced search.
        Dim prpEnforceMasterBlockFlag As New BooleanValuePropertyInfo
        With prpEnforceMasterBlockFlag
          .Name = "EnforceMasterBlockFlag"
          .ColumnName = "ENFORCE_MASTER_BLOCK_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Predefine Conference Room Inventory"
          .Description = "This value property allows for the setting of the Enforce Master Block flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(prpEnforceMasterBlockFlag)

        ' Defaults to False. The caption shown to users differs from the property name, so
        ' searching the UI text will not find "EnforceInventory".
        Dim prpEnforceInventoryFlag As New BooleanValuePropertyInfo
        With prpEnforceInventoryFlag
          .Name = "EnforceInventoryFlag"
          .ColumnName = "ENFORCE_INVENTORY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Predefine Requirements Inventory"
          .Description = "This value property allows for the setting of the Enforce Inventory flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpEnforceInventoryFlag)

        ' The facility's master customer ID, with the same customer ID length, upper-case and
        ' zero-padding rules as Coordinator. Together with FacilitySubCustomer it forms the pair
        ' that the PrimaryLocation and MeetingFacilityRooms relationships match on.
        Dim prpFacilityCustId As New StringValuePropertyInfo
        With prpFacilityCustId
          .Name = "FacilityMasterCustomer"
          .ColumnName = "FACILITY_MAST_CUST"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility ID"
          .Description = "This value property displays the facility's customer ID."
          .IsValueType = True
          .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = CapitalizationRuleEnum.AllCaps
          .PaddingDirection = StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(prpFacilityCustId)

        ' The second half of the facility key, an integer from -999 to 999. It is not required,
        ' and changing how it is stored would affect both relationships that match on it.
        Dim prpFacilitySubCust As New IntegerValuePropertyInfo
        With prpFacilitySubCust
          .Name = "FacilitySubCustomer"
          .ColumnName = "FACILITY_SUB_CUST"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Sub ID"
          .Description = "This value property displays the facility's subcustomer ID."
          .IsValueType = True
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(prpFacilitySubCust)

        '
        ' Administrative Properties.
        '

        ' ADDOPER
        Dim prpAddOper As New StringValuePropertyInfo
        ' AddedBy is required, limited to 20 characters and forced to upper case. ChangedBy below
        ' has the same format but is not required.
        With prpAddOper
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Added by"
          .Description = "This value property displays the name of the person who added the record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.AllCaps
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With
        .Add(prpAddOper)

        ' ADDDATE
        Dim prpAddDate As New DateValuePropertyInfo
        ' AddedOn has no default and is not required here, so nothing in this schema fills it in.
        With prpAddDate
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Added on"
          .Description = "This value property displays the date the record was added."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpAddDate)

        ' MODOPER
        Dim prpModOper As New StringValuePropertyInfo
        ' Holds the same kind of user ID as AddedBy (20 characters, upper case), but is optional.
        With prpModOper
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Modified by"
          .Description = "This value property displays the name of the person who last modified " & _
                         "the record."
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.AllCaps
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With
        .Add(prpModOper)

        ' MODDATE
        Dim prpModDate As New DateValuePropertyInfo
        ' An optional date with no default, the counterpart of AddedOn.
        With prpModDate
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Modified on"
          .Description = "This value property displays the date the record was last modified."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(prpModDate)

        ' CONCURRENCY_ID
        Dim prpConcurrencyId As New LongValuePropertyInfo
        ' ConcurrencyId uses the same 0 to twelve-nines range as ProductId. It is neither required
        ' nor read-only in this schema.
        With prpConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Int64)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Concurrency ID"
          .Description = "This value property displays the concurrency ID."
          .IsValueType = True
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(prpConcurrencyId)

        ' One of the few flags here that default to True. The others are AttendanceDefaultFlag and
        ' AllowRegistrationOfOthersFlag.
        Dim prpIncludeInProgramFlag As New BooleanValuePropertyInfo
        With prpIncludeInProgramFlag
          .Name = "IncludeInProgramFlag"
          .ColumnName = "INCLUDE_IN_PROGRAM_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Include in Program"
          .Description = "This value property allows for the setting of the Include In Program flag."
          .IsValueType = True
          .DefaultValue = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpIncludeInProgramFlag)

        ' MeetingLength defaults to 0 within 0 to 99999. Its TypeRef is COUNT_SMALL rather than
        ' the "numeric" used by the other counts.
        Dim prpMtgLength As New IntegerValuePropertyInfo
        With prpMtgLength
          .Name = "MeetingLength"
          .ColumnName = "MTG_LENGTH"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Meeting Length"
          .Description = "This value property displays the meeting length."
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "COUNT_SMALL"
        End With
        .Add(prpMtgLength)

        ' Defaults to False and is available for advanced search. It is kept apart from the string
        ' MultiDayId above, and the schema does not tie the two together.
        Dim prpMultiDayFlag As New BooleanValuePropertyInfo
        With prpMultiDayFlag
          .Name = "MultiDayFlag"
          .ColumnName = "MULTI_DAY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Multi-Day"
          .Description = "This value property allows for the setting of the Multi Day flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(prpMultiDayFlag)

        ' ParentProductID is optional and has no range set. Several relationships below use it as
        ' their source key (RequirementInventories, ParentProductLocations, PrimaryLocation and
        ' MeetingSessionProductTracks), so an item with no parent value gives those lists nothing
        ' to match.
        Dim prpParentProductId As New LongValuePropertyInfo
        With prpParentProductId
          .Name = "ParentProductID"
          .ColumnName = "PARENT_PRODUCT_ID"
          .Type = GetType(Int64)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Parent Product ID"
          .Description = "This value property displays the parent product ID."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(prpParentProductId)

        ' Required, defaults to 0, and stays within 0 to 99999. A default of 0 means no minimum is
        ' set for a new product.
        Dim prpMinRequiredRegistrations As New IntegerValuePropertyInfo
        With prpMinRequiredRegistrations
          .Name = "MinRequiredRegistrations"
          .ColumnName = "MIN_REQUIRED_REGISTRATIONS"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Min Required Registrations"
          .Description = "This value property displays the minimum amount of registrants needed " & _
                         "for the meeting to be held."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpMinRequiredRegistrations)

        ' The property name drops the _FLAG suffix that the column ALLOW_CAPACITY_OVERRIDE_FLAG
        ' carries. Code and stored data therefore use different names for the same value.
        Dim prpAllowCapacityOverride As New BooleanValuePropertyInfo
        With prpAllowCapacityOverride
          .Name = "AllowCapacityOverride"
          .ColumnName = "ALLOW_CAPACITY_OVERRIDE_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Allow Capacity Override"
          .Description = "This value property displays the allow capacity override."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpAllowCapacityOverride)

        ' Defaults to False and has no other constraint.
        Dim prpEnableHotelReservationFlag As New BooleanValuePropertyInfo
        With prpEnableHotelReservationFlag
          .Name = "EnableHotelReservationFlag"
          .ColumnName = "ENABLE_HOTEL_RESERVATION_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Enable Hotel Reservation"
          .Description = "Enable Hotel Reservation Flag"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpEnableHotelReservationFlag)


        ' A free-text event identifier of up to 50 characters. It has no capitalization or padding
        ' rule.
        Dim prpHotelReservationEventId As New StringValuePropertyInfo
        With prpHotelReservationEventId
          .Name = "HotelReservationEventID"
          .ColumnName = "HOTEL_RESERVATION_EVENT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Passkey Event ID"
          .Description = "Hotel Reservation Event ID"
          .IsValueType = True
          .MaxLength = 50
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        .Add(prpHotelReservationEventId)

        ' No MaxLength is set, so this schema places no length limit on the value. Only its
        ' LONG_DESCRIPTION TypeRef describes it.
        Dim prpRegistrantTypeSource As New StringValuePropertyInfo
        With prpRegistrantTypeSource
          .Name = "RegistrantTypeSource"
          .ColumnName = "REGISTRANT_TYPE_SOURCE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Passkey Registrant Type Source"
          .Description = "This value property displays the registrant type source to be used with passkey"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(prpRegistrantTypeSource)

        ' Defined the same way as RegistrantTypeSource: an unbounded string typed as
        ' LONG_DESCRIPTION.
        Dim prpDefaultRegistrantTypeSource As New StringValuePropertyInfo
        With prpDefaultRegistrantTypeSource
          .Name = "DefaultRegistrantTypeSource"
          .ColumnName = "DEFAULT_REGISTRANT_TYPE_SOURCE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Default Passkey Registrant Type Source"
          .Description = "This value property displays the default registrant type source to be used with passkey"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(prpDefaultRegistrantTypeSource)

        ' Defaults to True. The transient AttendanceDefaultFlagChanged further down is a separate
        ' property, and nothing in this schema sets it when this flag changes.
        Dim prpAttendanceDefaultFlag As New BooleanValuePropertyInfo
        With prpAttendanceDefaultFlag
          .Name = "AttendanceDefaultFlag"
          .ColumnName = "ATTENDANCE_DEFAULT_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Default attendance to 'Y'"
          .Description = "Attendance Default Flag"
          .IsValueType = True
          .DefaultValue = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpAttendanceDefaultFlag)

        ' The schema allows up to 100 characters, and the Description is empty.
        Dim prpLocation As New StringValuePropertyInfo
        With prpLocation
          .Name = "Location"
          .ColumnName = "LOCATION"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Location"
          .Description = ""
          .IsValueType = True
          .MaxLength = 100
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        .Add(prpLocation)

        ' The only property in this schema given a DatabaseFillPriority, set to AboveNormal. Its
        ' TypeRef is "int" rather than "numeric", and it has no range, default or required rule.
        Dim prpLimitedSeatsThreshold As New IntegerValuePropertyInfo
        With prpLimitedSeatsThreshold
          .Name = "LimitedSeatsThreshold"
          .ColumnName = "LIMITED_SEATS_THRESHOLD"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Limited Seats Threshold"
          .Description = "This value property displays the limited seats threshold."
          .IsValueType = True
          .DatabaseFillPriority = DatabasePropertyLoadPriority.AboveNormal
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "int"

        End With
        .Add(prpLimitedSeatsThreshold)

        ' No DefaultValue is set, unlike most of the YES_NO flags, so a new item's starting value
        ' depends on the base's handling of Boolean properties without a default.
        Dim prpEmergencyContact As New BooleanValuePropertyInfo
        With prpEmergencyContact
          .Name = "DisplayEmergencyContact"
          .ColumnName = "DISPLAY_EMERGENCY_CONTACT_INFO_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Display Emergency Contact"
          .Description = "Indicates if Emergency Contact has to be displayed on the web"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpEmergencyContact)

        ' Same as DisplayEmergencyContact: a YES_NO flag without a default.
        Dim prpSpecialNeedsControl As New BooleanValuePropertyInfo
        With prpSpecialNeedsControl
          .Name = "DisplaySpecialNeedsControl"
          .ColumnName = "DISPLAY_SPECIAL_NEEDS_CONTROL_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Display Special Needs Control"
          .Description = "When set to 'Y'  will Display Special Needs Control on the web"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpSpecialNeedsControl)

        ' Also a flag without a default.
        Dim prpSessionDetailPage As New BooleanValuePropertyInfo
        With prpSessionDetailPage
          .Name = "CreateSessionDetailPage"
          .ColumnName = "CREATE_SESSION_DETAIL_PAGE_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Create Session Detail Page"
          .Description = "When set to 'Y' will the Create Session Detail Page on the web"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpSessionDetailPage)

        ' Defaults to False and is paired in meaning with AvailableForDailyRatesFlag below,
        ' although the schema links the two in no way.
        Dim prpDailyFlag As New BooleanValuePropertyInfo
        With prpDailyFlag
          .Name = "DailyFlag"
          .ColumnName = "DAILY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Daily Registration Product"
          .Description = "Identifies the daily flag of a session product"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpDailyFlag)

        ' The property name omits the "ALL" that the column name contains, so a mapping between
        ' the two must not be assumed from their spelling.
        Dim prpAvailableForDaily As New BooleanValuePropertyInfo
        With prpAvailableForDaily
          .Name = "AvailableForDailyRatesFlag"
          .ColumnName = "AVAILABLE_FOR_ALL_DAILY_RATES_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Available to All Daily Registrants"
          .Description = "Idntifies if the session product is available for daily rates"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpAvailableForDaily)

        ' A hashtag string limited to 140 characters, with no other format rule.
        Dim prpTwitterHashtag As New StringValuePropertyInfo
        With prpTwitterHashtag
          .Name = "TwitterHashtag"
          .ColumnName = "TWITTER_HASHTAG"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Twitter Hashtag"
          .Description = "Indicates the twitter hashtag for a meeting/session."
          .IsValueType = True
          .MaxLength = 140
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        .Add(prpTwitterHashtag)

        ' The property name adds the "Web" prefix that the column also has. It defaults to False.
        Dim prpDisplayRegistrantContactInfoFlag As New BooleanValuePropertyInfo
        With prpDisplayRegistrantContactInfoFlag
          .Name = "WebDisplayRegistrantContactInfoFlag"
          .ColumnName = "WEB_DISPLAY_REGISTRANT_CONTACT_INFO_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Display Registrant Contact Info"
          .Description = "Web Display Registrant Contact Info"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpDisplayRegistrantContactInfoFlag)

        ' Defaults to False. RepeatedEventId and RepeatingRootProductId are the value properties
        ' related to repeating meetings, but the schema does not enforce any rule between them and
        ' this flag.
        Dim prpRepeatingFlag As New BooleanValuePropertyInfo
        With prpRepeatingFlag
          .Name = "RepeatingFlag"
          .ColumnName = "REPEATING_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Repeating"
          .Description = "Indicates weather this is repeating meeting"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpRepeatingFlag)

        ' Required, defaults to 0, within 0 to 99999, like the other counts on the registration
        ' side.
        Dim prpMaxRegPerRegistrant As New IntegerValuePropertyInfo
        With prpMaxRegPerRegistrant
          .Name = "MaxRegistrantRegistrations"
          .ColumnName = "MAX_REGISTRANT_REGISTRATIONS"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Max Registrations Per Registrant"
          .Description = "Max Registrations Per Registrant"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 99999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        .Add(prpMaxRegPerRegistrant)

        ' The misspelled variable name has no effect, because the schema uses .Name
        ' "RepeatingRootProductId". It is an optional NUMERIC_ID with no range.
        Dim prpRepeatignRootProductId As New LongValuePropertyInfo
        With prpRepeatignRootProductId
          .Name = "RepeatingRootProductId"
          .ColumnName = "REPEATING_ROOT_PRODUCT_ID"
          .Type = GetType(Int64)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Repeating Root Product Id"
          .Description = "In case of Repeating meeting, this indicates the product id of the root meeting that was used to create this meeting. "
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(prpRepeatignRootProductId)

        ' One of the flags that default to True.
        Dim prpAllowRegistrationOfOthersFlag As New BooleanValuePropertyInfo
        With prpAllowRegistrationOfOthersFlag
          .Name = "AllowRegistrationOfOthersFlag"
          .ColumnName = "ALLOW_REGISTRATION_OF_OTHERS_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Allow Registrant to Register Others"
          .Description = "Allow Registration Of Others Flag"
          .IsValueType = True
          .DefaultValue = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpAllowRegistrationOfOthersFlag)

        ' Defaults to False.
        Dim prpInviteOnlyFlag As New BooleanValuePropertyInfo
        With prpInviteOnlyFlag
          .Name = "InviteOnlyFlag"
          .ColumnName = "INVITE_ONLY_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Invite Only"
          .Description = "This value indicates if a meeting is an invite-only meeting."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        .Add(prpInviteOnlyFlag)

        ' A code property rather than a plain value. Its type is AppCode, and the CodeParameter
        ' pair names the code list (Type SESSION_TRACK) that its values come from. It is optional
        ' and has no default.
        Dim prpSessionTrackCode As New CodePropertyInfo
        With prpSessionTrackCode
          .Name = "SessionTrackCode"
          .ColumnName = "SESSION_TRACK_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.DataCode
          .Type = GetType(AppCode)
          .Caption = "Session Track"
          .Description = "This code property displays the Session Track code."
          .AccessModifier = Enumerations.AccessModifiers.Public
          .Parameters.Add(New CodeParameter("Type", "SESSION_TRACK", False))
        End With
        .Add(prpSessionTrackCode)


        ' The time zone is required and defaults to the code "UNDEFINED". Two parameters,
        ' Subsystem and Type, narrow the list it is drawn from.
        Dim prpTimeZoneCode As New CodePropertyInfo
        With prpTimeZoneCode
          .Name = "TimeZoneCode"
          .ColumnName = "TIME_ZONE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.DataCode
          .Type = GetType(AppCode)
          .Caption = "Time Zone"
          .Description = "Represents meetings time zone info"
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
          .Parameters.Add(New CodeParameter("Type", "TIME_ZONE", False))
          .DefaultValue = "UNDEFINED"
        End With
        .Add(prpTimeZoneCode)

        ' Optional, with two parameters. The subsystem key is spelled "SUBSYSTEM" here but
        ' "Subsystem" on TimeZoneCode, and the two spellings must be kept exactly as they are when
        ' editing either block.
        Dim prpEventFormatCode As New CodePropertyInfo
        With prpEventFormatCode
          .Name = "EventFormatCode"
          .ColumnName = "EVENT_FORMAT_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.DataCode
          .Type = GetType(AppCode)
          .Caption = "Event Format"
          .Description = "Describes the event format wheter it is a meeting Webinar etc"
          .AccessModifier = Enumerations.AccessModifiers.Public
          .Parameters.Add(New CodeParameter("Type", "EVENT_FORMAT", False))
          .Parameters.Add(New CodeParameter("SUBSYSTEM", "MTG", False))
        End With
        .Add(prpEventFormatCode)

        ' Meeting Requirement Actual List.
        Dim prpRequirementActuals As New ListPropertyInfo
        ' The first of the child lists. It has no ColumnName, because its content comes from the
        ' target collection through the RelationshipPair, which matches this item's ProductId to
        ' each child's ProductId. WholePart marks the children as parts of this product. MinOccurs
        ' 0 and MaxOccurs 0 is the pattern every many-valued list in this schema uses.
        With prpRequirementActuals
          .Name = "RequirementActuals"
          .Type = GetType(IMeetingRequirementActuals)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = ""
          .Description = "This list property displays the requirement actuals."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingRequirementActuals)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpRequirementActuals)

        ' Meeting Requirement Inventory List.
        Dim prpRequirementInventories As New ListPropertyInfo
        ' The pair is reversed compared with the other lists: this item's ParentProductID is
        ' matched to the child's ProductId. The list therefore holds the inventories of the parent
        ' product, not of this product.
        With prpRequirementInventories
          .Name = "RequirementInventories"
          .Type = GetType(IMeetingRequirementInventories)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Requirement Inventories"
          .Description = "This list property displays the requirement inventories."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingRequirementInventories)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ParentProductID", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpRequirementInventories)

        ' Meeting Room Schedule Master List.
        Dim prpRoomScheduleMasters As New ListPropertyInfo
        ' Room schedule masters are matched on ProductId in the same way as RequirementActuals,
        ' with ClearOnDelete propagation.
        With prpRoomScheduleMasters
          .Name = "RoomScheduleMasters"
          .Type = GetType(IMeetingRoomScheduleMasters)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Room Schedule Masters"
          .Description = "This list property displays the room schedule masters."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleMasters)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpRoomScheduleMasters)

        ' Meeting Room Schedule Detail List.
        Dim prpRoomScheduleDetails As New ListPropertyInfo
        ' Room schedule details use the same ProductId-to-ProductId WholePart relationship as the
        ' masters.
        With prpRoomScheduleDetails
          .Name = "RoomScheduleDetails"
          .Type = GetType(IMeetingRoomScheduleDetails)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Room Schedule Details"
          .Description = "This list property displays the room schedule details."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleDetails)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpRoomScheduleDetails)

        ' Meeting Product Location List.
        Dim prpProductLocations As New ListPropertyInfo
        ' The only relationship in this schema with AutoDelete set. Apart from that it matches
        ' this item's ProductId to the location's ProductId, like the lists above.
        With prpProductLocations
          .Name = "ProductLocations"
          .Type = GetType(IMeetingProductLocations)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Product Locations"
          .Description = "This list property displays the product locations."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingProductLocations)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.AutoDelete = True
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpProductLocations)

        ' Meeting Product Info.
        Dim prpProductInfo As New ListPropertyInfo
        ' The declared Type is a single IProduct, while the target collection is IProducts.
        ' MaxOccurs 1 and the Reference relationship type mark it as a link to one product row
        ' rather than a list of parts.
        With prpProductInfo
          .Name = "ProductInfo"
          .Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "ProductInfo"
          .Description = "This list property displays information about the product."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpProductInfo)

        Dim prpAllProductLocationsList As New ListPropertyInfo
        ' No RelationshipPair is added, so nothing ties this list to any key of this item.
        ' Whatever it holds comes through neither ProductId nor ParentProductID.
        With prpAllProductLocationsList
          .Name = "AllProductLocations"
          .Type = GetType(IMeetingProductLocations)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "All Product Locations"
          .Description = "This list property displays the locations for all products."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingProductLocations)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpAllProductLocationsList)

        ' Matches this item's ParentProductID to the locations' ProductId, giving the parent
        ' product's locations. ProductLocations, by contrast, gives this product's own.
        Dim prpParentProductLocations As New ListPropertyInfo
        With prpParentProductLocations
          .Name = "ParentProductLocations"
          .Type = GetType(IMeetingProductLocations)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "ParentProductLocations"
          .Description = "This list property displays the parent product locations."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingProductLocations)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ParentProductID", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpParentProductLocations)

        ' A single-valued Reference that needs all three pairs to match: ParentProductID to
        ' ProductId, and the facility master and sub customer to the location's MasterCustomerId
        ' and SubCustomerId. It is the only relationship whose pairs all use propagation None.
        Dim prpPrimaryLocation As New ListPropertyInfo
        With prpPrimaryLocation
          .Name = "PrimaryLocation"
          .Type = GetType(IMeetingProductLocation)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Primary Location"
          .Description = "This list property displays the primary location."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingProductLocations)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("ParentProductID", "ProductId", True, Enumerations.ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpPrimaryLocation)

        ' Matches this item's ProductId to the track's ProductId, with ClearOnDelete.
        Dim prpMeetingParentProductTracks As New ListPropertyInfo
        With prpMeetingParentProductTracks
          .Name = "MeetingParentProductTracks"
          .Type = GetType(IMeetingParentProductTracks)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Meeting Parent Product Tracks"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingParentProductTracks)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpMeetingParentProductTracks)

        ' The relationship has two pairs, ProductId and ParentProductID, and both must line up
        ' with the track's ProductId and ParentProductId.
        Dim prpMeetingSessionProductTracks As New ListPropertyInfo
        With prpMeetingSessionProductTracks
          .Name = "MeetingSessionProductTracks"
          .Type = GetType(IMeetingSessionProductTracks)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = "Meeting Session Product Tracks"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingSessionProductTracks)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.Add(New RelationshipPair("ParentProductID", "ParentProductId", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpMeetingSessionProductTracks)

        ' Meeting Product Facility Rooms List.
        Dim prpFacilityRooms As New ListPropertyInfo
        ' Keyed on the facility pair rather than a product ID, so every product that names the
        ' same facility master and sub customer resolves to the same set of rooms. The Caption is
        ' empty.
        With prpFacilityRooms
          .Name = "MeetingFacilityRooms"
          .Type = GetType(IMeetingFacilityRooms)
          .PropertyType = PropertyTypeEnum.DataList
          .Caption = ""
          .Description = "This list propety displays the meeting facility rooms."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IMeetingFacilityRooms)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.ClearOnDelete))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WholePart
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityRooms)

        ' From here on the properties have no ColumnName and are described as transient, so they
        ' do not map to MTG_PRODUCT columns. Their values must be set by other code.
        Dim prpAvailableRegistrations As New IntegerValuePropertyInfo
        With prpAvailableRegistrations
          .Name = "AvailableRegistrations"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Available Registrations"
          .Description = "This transient property displays the available registrations."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpAvailableRegistrations)

        ' A transient integer with no range or default, the wait-list counterpart of
        ' AvailableRegistrations.
        Dim prpAvailableWaitlistRegistrations As New IntegerValuePropertyInfo
        With prpAvailableWaitlistRegistrations
          .Name = "AvailableWaitlistRegistrations"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Available Waitlist Registrations"
          .Description = "This transient property displays the available waitlist registrations."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpAvailableWaitlistRegistrations)

        ' FacilityLabelName is transient and has no length limit, since no MaxLength is set.
        Dim prpFacilityName As New StringValuePropertyInfo
        With prpFacilityName
          .Name = "FacilityLabelName"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Label Name"
          .Description = "This transient property displays the facility's name."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityName)

        ' A transient string with no length or format rules.
        Dim prpFacilityLocation As New StringValuePropertyInfo
        With prpFacilityLocation
          .Name = "FacilityLocation"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Location"
          .Description = "This transient property displays the facility's location."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityLocation)

        ' A transient string with no length or format rules.
        Dim prpFacilityRoom As New StringValuePropertyInfo
        With prpFacilityRoom
          .Name = "FacilityRoom"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Room"
          .Description = "This transient property displays the room within the facility."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityRoom)

        ' A transient string, like the other facility display values above.
        Dim prpFacilityRoomConfig As New StringValuePropertyInfo
        With prpFacilityRoomConfig
          .Name = "FacilityRoomConfiguration"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Room Configuration"
          .Description = "This transient property displays the configuration of the room."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityRoomConfig)

        ' Holds a whole locations collection as one object value, not as a relationship-driven
        ' list. No RelationshipPair fills it, so it stays empty until other code assigns it.
        Dim prpProductLocationList As New ObjectValuePropertyInfo
        With prpProductLocationList
          .Name = "MeetingProductLocations"
          .Type = GetType(IMeetingProductLocations)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Meeting Product Locations"
          .Description = "This transient property displays the different locations for each meeting product."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpProductLocationList)

        ' A transient string with no length or format rules.
        Dim prpFacilityLastName As New StringValuePropertyInfo
        With prpFacilityLastName
          .Name = "FacilityLastName"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Last Name"
          .Description = "This transient property displays the facility's last name."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityLastName)

        ' Another collection held as a plain object value. Unlike the RoomScheduleMasters list, it
        ' has no relationship, so it is not loaded with this item.
        Dim prpNewMultiDayScheduleMasters As New ObjectValuePropertyInfo
        With prpNewMultiDayScheduleMasters
          .Name = "NewMultiDayScheduleMasters"
          .Type = GetType(IMeetingRoomScheduleMasters)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "New Multi Day Schedule Masters"
          .Description = "This transient property displays the new multi-day schedule masters."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpNewMultiDayScheduleMasters)

        ' Holds a products collection as an object value. It is separate from the ProductInfo
        ' relationship, which points at a single product.
        Dim prpSessions As New ObjectValuePropertyInfo
        With prpSessions
          .Name = "Sessions"
          .Type = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Session"
          .Description = "This transient property displays the sessions."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpSessions)

        ' A transient flag with no default, intended to record whether AttendanceDefaultFlag
        ' changed. Nothing in this schema updates it automatically.
        Dim prpAttendanceDefaultFlagChanged As New BooleanValuePropertyInfo
        With prpAttendanceDefaultFlagChanged
          .Name = "AttendanceDefaultFlagChanged"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Attendance Default Flag Changed"
          .Description = "This transient property let us know whether Attendance Default Flage is changed or not."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpAttendanceDefaultFlagChanged)

        ' Holds an ICodeList object with an empty caption. It is neither a code property nor a
        ' relationship, so code outside the schema must supply the list.
        Dim prpRoomDataSource As New ObjectValuePropertyInfo
        With prpRoomDataSource
          .Name = "RoomDataSource"
          .Type = GetType(ICodeList)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = ""
          .Description = "This transient property will return RoomDataSource value"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpRoomDataSource)

        ' The same kind of ICodeList holder as RoomDataSource.
        Dim prpConfigDataSource As New ObjectValuePropertyInfo
        With prpConfigDataSource
          .Name = "ConfigDataSource"
          .Type = GetType(ICodeList)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = ""
          .Description = "This transient property will return ConfigDataSource value"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpConfigDataSource)

        ' A transient flag that defaults to False. The misspelled name is the actual property key
        ' and must be used exactly as written.
        Dim prpEnablePrimaryRoomAndConfigration As New BooleanValuePropertyInfo
        With prpEnablePrimaryRoomAndConfigration
          .Name = "EnablePrimaryRoomAndConfigration"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = ""
          .Description = "This transient property enable the room and configration controls."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .DefaultValue = False
        End With
        .Add(prpEnablePrimaryRoomAndConfigration)

        ' A transient string with an empty caption and no constraints.
        Dim prpGetRegistrantsForACS As New StringValuePropertyInfo
        With prpGetRegistrantsForACS
          .Name = "GetRegistrantsForACS"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = ""
          .Description = "This transient property will be used to update records for ACS service"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpGetRegistrantsForACS)

        ' The earliest date for which schedule data has been fetched, according to its
        ' description. It is transient and has no default.
        Dim prpScheduleDataFetchedFromDate As New DateValuePropertyInfo
        With prpScheduleDataFetchedFromDate
          .Name = "ScheduleDataFetchedFromDate"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Schedule Data Fetched From Date"
          .Description = "This transient property keeps track of the min date, that has been initialized by the CalendarControl in ScheduleControl"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpScheduleDataFetchedFromDate)

        ' The latest date for which schedule data has been fetched, paired with
        ' ScheduleDataFetchedFromDate. Nothing in the schema keeps the two dates in order.
        Dim prpScheduleDataFetchedTillDate As New DateValuePropertyInfo
        With prpScheduleDataFetchedTillDate
          .Name = "ScheduleDataFetchedTillDate"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Schedule Data Fetched Till Date"
          .Description = "This transient property keeps track of the max date, that has been initialized by the CalendarControl in ScheduleControl"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpScheduleDataFetchedTillDate)

        ' The last property added, a transient string with no constraints.
        Dim prpFacilityKey As New StringValuePropertyInfo
        With prpFacilityKey
          .Name = "FacilityKey"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataValue
          .Caption = "Facility Key"
          .Description = "This Transcient property provides Facility Key"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        .Add(prpFacilityKey)

        ' Associate base schema with the db objects to form the final schema.
        Schemas.Add(oSchema)

      End With

    End Sub

    ''' <summary>
    ''' Returns a collection of PropertyDescriptor for global objects.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Shadows Function PropertyDescriptors() As _
           System.ComponentModel.PropertyDescriptorCollection

      ' Shared and Shadows, so it hides the base's shared function of the same name and needs no
      ' instance. It resolves the concrete item type from IMeetingProduct the same way
      ' InitializeClass does.
      Dim oItemType As Type, oInfo As System.Reflection.MethodInfo

      ' Get the type information for the item object type.
      oItemType = [Global].App.GetAPITypeForInterface(GetType(IMeetingProduct))

      ' Execute the custom property descriptor method for the item type.
      oInfo = oItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static _
                                                      Or System.Reflection.BindingFlags.Public _
                                                      Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' GetMethod looks for a public shared PropertyDescriptors method on the item type, and
      ' FlattenHierarchy lets it find one declared on a base class too. If none exists, the
      ' standard TypeDescriptor properties of the item type are returned. If one exists, it is
      ' invoked with no instance and no arguments, so it must take no parameters. A method that
      ' takes parameters makes Invoke throw, and overloads with that name make GetMethod throw
      ' AmbiguousMatchException.
      If oInfo Is Nothing Then
        ' Return the system-defined property descriptors.
        Return System.ComponentModel.TypeDescriptor.GetProperties(oItemType)
      Else
        ' Return the user-override property descriptors.
        Return DirectCast(oInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

#End Region

End Namespace
