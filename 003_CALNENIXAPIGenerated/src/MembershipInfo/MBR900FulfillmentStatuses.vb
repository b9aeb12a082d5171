' Holds the fulfillment status records of the MBR900_FULFILLMENT_STATUS table and serves them as
' MBR900FulfillmentStatus items through the IMBR900FulfillmentStatus interface. InitializeClass
' records the list and item interfaces and resolves each to its concrete type through
' Global.App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface to name the
' schema, so it depends on InitializeClass having run first. The schema maps each item property to
' its column, and its three key positions are exactly the columns the Fill overload filters on.
' For data binding, PropertyDescriptors asks the resolved item type for its own ordered descriptor
' list.
Imports System.ComponentModel
Namespace MembershipInfo
''' -----------------------------------------------------------------------------
''' <exclude/>
''' <summary>
''' A collection of MBR900FulfillmentStatus business objects
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<Serializable(), _
Description("A collection of MBR900 Fulfillment Status objects"), _
ListBindable(True), _
Bindable(True)> _
Public Class MBR900FulfillmentStatuses
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatuses

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new BusinessObjectCollection
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new BusinessObjectCollection
  ''' </summary>
  ''' <param name="OrgId">The Code of the Organization this collection should be for</param>
  ''' <param name="OrgUnitId">The Code of the OrganizationUnit this collection should be for</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.new(OrgId, OrgUnitId)
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new BusinessObjectCollection
  ''' </summary>
  ''' <param name="Name"></param>
  ''' <param name="ParentObject"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new BusinessObjectCollection
  ''' </summary>
  ''' <param name="info"></param>
  ''' <param name="context"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' Deserialization constructor, which the Serializable attribute makes necessary so the runtime
    ' can rebuild a collection from its stream; the state is restored by the base class.
    MyBase.New(info, context)
  End Sub
#End Region

#Region "InitializeClass"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes the members of the class.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Protected Overrides Sub InitializeClass()
    ' A name given through the Name/ParentObject constructor is kept, and the type's default name
    ' is used only when none was given, so an empty string also falls back to the default.
    If Me.Name.Length = 0 Then Me.Name = "MBR900FulfillmentStatuses"
    CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MembershipInfo
    _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatuses)
    ' The concrete list and item types are looked up rather than hard-coded, so whatever
    ' Global.App maps to these interfaces is the type that gets created and bound.
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus)
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
  End Sub
#End Region

#Region "Item"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Allows you to loop through the collection objects by using an index
  ''' </summary>
  ''' <param name="nIndex">An integer value indicating the index in the collection where the object will be retrieved from.</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  <Browsable(False)> _
  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus
    Get
      ' Any index outside 0 to Count-1 returns Nothing instead of throwing. With three items,
      ' index 3 or -1 both give Nothing, so callers looping past the end must check for Nothing.
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
        Return Me.Items(nIndex)
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

#Region "Where"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This overloaded version of the Fill method retrieves a specific row from the database (table) based on the primary key of the table.
  ''' </summary>
  ''' <param name="ReportingJobId">The object's Reporting Job ID.</param>
  ''' <param name="OrderNumber">The object's Order Number.</param>
  ''' <param name="OrderLineNumber">The object's Order Line Number.</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
    ' The filter is reset before the three key values are added, so criteria left over from an
    ' earlier query cannot combine with this primary-key lookup.
    Me.Filter.Reset()
    ' The filter takes strings, so the numeric key parts are converted with CStr before they are
    ' added.
    Me.Filter.Add("ReportingJobId", CStr(ReportingJobId))
    Me.Filter.Add("OrderNumber", OrderNumber)
    Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
    ' Runs the parameterless Fill with the filter built above; the three columns match KeyPosition
    ' 1 to 3 in InitializeSchema.
    Me.Fill()
  End Sub
#End Region

#Region "Add"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Adds a business object to the collection
  ''' </summary>
  ''' <param name="Item">The MBR900FulfillmentStatus to be added to the collection.</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus) As Integer
    MyBase.Add(Item)
    ' Count - 1 is returned as the position of the item just added, which holds because it is the
    ' last element after an append. When the collection had 4 items, Count is now 5 and 4 is
    ' returned.
    Return Count - 1
  End Function
#End Region

#Region "AddNew"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new MBR900FulfillmentStatus object and adds it to the collection.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Function AddNew() As CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus
    ' Unlike CreateNew, the base AddNew places the new object in the collection straight away.
    Return MyBase.AddNew()
  End Function
#End Region

#Region "CreateNew"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new MBR900FulfillmentStatus object.
  ''' </summary>
  ''' <remarks>
  ''' Use this when creating a new object to be added to the collection at a later time.
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus
    Dim obj As CALNENIX.API.Core.IBusinessObject
    ' BaseCreateNew only builds the object and does not put it into the collection, which is why
    ' it can be added with Add later.
    obj = BaseCreateNew()
    ' The flag is set explicitly here because the object comes from BaseCreateNew and not from
    ' AddNew.
    obj.IsNewObjectFlag = True
    ' DirectCast throws if the created object does not implement IMBR900FulfillmentStatus, so the
    ' type resolved in InitializeClass must implement that interface.
    Return DirectCast(obj, CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus)
  End Function
#End Region

#Region "Remove"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Deletes a given object from the collection.
  ''' </summary>
  ''' <param name="Item">The MBR900FulfillmentStatus to be removed to the collection.</param>
  ''' <remarks>
  ''' By removing an object from the collection, you are not deleting it from the database until a Save command has been issued.
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus)
    MyBase.Remove(Item)
  End Sub
#End Region

#Region "InitializeSchema"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This method defines the properties for this object.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Protected Overrides Sub InitializeSchema()

    Dim newSchema As CALNENIX.API.Core.ISchema
    newSchema = New CALNENIX.API.Core.Schema
    ' The schema is keyed by the list interface's full name, which is only available once
    ' InitializeClass has set _ListInterface.
    newSchema.Name = _ListInterface.FullName
    newSchema.ItemCaption = "MBR900 Fulfillment Status"
    newSchema.TableName = "MBR900_FULFILLMENT_STATUS"
    newSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
    Dim prop As CALNENIX.API.Core.PropertyInfo
    With newSchema

      prop = New CALNENIX.API.Core.LongValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ReportingJobId"
        .ColumnName = "TRS_JOB_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Job"
        .Description = "This value property displays the reporting job ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 to 3 on ReportingJobId, OrderNumber and OrderLineNumber make up the
        ' composite key that Fill(ReportingJobId, OrderNumber, OrderLineNumber) queries by.
        .KeyPosition = 1
        ' The permitted range is twelve digits either side of zero, from -999999999999 to
        ' 999999999999, which is narrower than the full range of Long.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.StringValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Order numbers are limited to 10 characters and padded on the left with "0". The padding
        ' prefix "1" is configured along with them.
        .MaxLength = 10
        .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "ORDER_NO"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.DecimalValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.DecimalValuePropertyInfo)
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' OrderLineNumber is typed Decimal, but its bounds of -999 to 999 are the same as for
        ' ShipSubCustomerId, which is an Integer.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "numeric"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.StringValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "ShipMasterCustomerId"
        .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Ship-To ID"
        .Description = "This value property displays the ship-to customer's ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length of the customer ID is read from the application's runtime parameters
        ' when the schema is built, so it can differ between installations instead of being a
        ' fixed number.
        .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
        ' Customer IDs are uppercased and padded on the left with "0", with no prefix, unlike the
        ' "1" prefix used for OrderNumber.
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "CUSTOMER_ID"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "ShipSubCustomerId"
        .ColumnName = "SHIP_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the ship-to customer's subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "SUB_SEQUENCE"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.StringValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.StringValuePropertyInfo)
        ' AddedBy, AddedOn and ConcurrencyId are mapped here as writable schema entries, yet the
        ' item class exposes them only as ReadOnly properties.
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.DateValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.LongValuePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is the only property in this schema that has a DefaultValue, which is 0.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(prop)

      ' The two code properties come last in the schema, while the grid order set by
      ' MBR900FulfillmentStatus.PropertyDescriptors puts them before AddedBy. Schema order and
      ' display order are independent of each other.
      prop = New CALNENIX.API.Core.CodePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "FulfillStatusCodeOld"
        .ColumnName = "FULFILL_STATUS_CODE_OLD"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Fulfill Status Old"
        .Description = "This code property displays the old Fulfill Status code."
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        ' The "Type" parameter names the code list that FulfillStatusCodeOld draws from. The
        ' item's FulfillStatusCodeOldString setter looks its value up through that property's
        ' List.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FULFILL_STATUS_OLD", False))
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.CodePropertyInfo()
      With DirectCast(prop, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "FulfillStatusCodeNew"
        .ColumnName = "FULFILL_STATUS_CODE_NEW"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Fulfill Status New"
        .Description = "This code property displays the new Fulfill Status code."
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
        ' This uses a separate code type from the old status, so the old and new status values are
        ' checked against two different lists.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FULFILL_STATUS_NEW", False))
      End With
      .Add(prop)

    End With
    ' The schema is registered only once it is fully built, with all nine properties added.
    Schemas.Add(newSchema)

  End Sub
#End Region


#Region "PropertyDescriptors"
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    Dim classType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus))
    ' FlattenHierarchy together with Static finds a public shared PropertyDescriptors either
    ' declared on the resolved item type or inherited by it. For MBR900FulfillmentStatus that is
    ' its own method, which returns the ten bindable properties in a fixed order.
    Dim mi As Reflection.MethodInfo = classType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If mi IsNot Nothing Then
      ' The method found is shared and takes no parameters, so it is called with no instance and
      ' no arguments.
      Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    Else
      ' This fallback is reached only when the item type has no such method. It returns the type's
      ' properties without the ordering or the Bindable filter that the item method applies.
      Return TypeDescriptor.GetProperties(classType)
    End If

  End Function
#End Region

End Class
End Namespace
