' Defines a collection and item pair for schedule detail rows, with all data described by a schema
' instead of fields. The collection's InitializeClass resolves the concrete list and item types
' through [Global].App.GetAPITypeForInterface. InitializeSchema maps each property name to a
' column of Product_Cancel_Fee_Schedule_Detail, with a four-part key, and adds a link to the
' owning schedule. Fill loads rows by setting one filter entry per key column. The item class
' reads and writes every value through Getter and Setter by name, so those strings must match the
' schema's Name values exactly.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo
<Serializable()> <ListBindable(True)> <Bindable(True)> <Description("A collection of Product Cancel Fee Schedule Detail objects")> _
Public Class ProductCancelFeeScheduleDetails
  Inherits BusinessObjectCollection
  Implements IProductCancelFeeScheduleDetails

#Region "Constructors"
  Public Sub New()
    MyBase.New()

  End Sub
  ''' <summary>
  ''' Passes the organization and unit identifiers to the base collection, which is expected to use
  ''' them for scoping.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)

  End Sub
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)

  End Sub

  ''' <summary>
  ''' Deserialization constructor needed by the Serializable attribute; all restored state is
  ''' handled by the base class.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region "Private Functions"
  ''' <summary>
  ''' Runs from the base class before the schema is built; InitializeSchema uses
  ''' _ListInterface.FullName, so these assignments must come first. An empty Name falls back to the
  ''' class name, while a Name passed to a constructor is kept.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    If (Name.Length = 0) Then Name = "ProductCancelFeeScheduleDetails"
    CALNENIXNamespace = NamespaceEnum.ProductInfo
    _ListInterface = GetType(IProductCancelFeeScheduleDetails)
    ' The concrete type comes from an application-wide registry rather than GetType(Me), so a
    ' registered subclass can replace this one without changes here.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IProductCancelFeeScheduleDetail)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

  End Sub
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing, so callers must test
  ''' for Nothing. With 3 items, index 3 or -1 gives Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductCancelFeeScheduleDetail
    Get
      If (nIndex >= 0 And nIndex < Items.Count) Then
        Return MyBase.Item(nIndex)
        Else
        Return Nothing
      End If
    End Get
  End Property


#End Region

#Region "Public Functions"
  ''' <summary>
  ''' Loads the single detail matching a full key. Reset runs first so criteria from an earlier Fill
  ''' do not narrow this query. The decimal is turned into filter text with CStr, so 30D becomes
  ''' "30".
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ScheduleId As String, ByVal MinimumUnitsFromBasisDate As Decimal)
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("ScheduleId", ScheduleId)
    Filter.Add("MinimumUnitsFromBasisDate", CStr(MinimumUnitsFromBasisDate))
    Fill()
  End Sub

  ''' <summary>
  ''' The returned index assumes the base Add appends at the end: with 3 items, adding a fourth
  ''' gives Count 4 and returns 3.
  ''' </summary>
  Public Function Add(ByVal Item As IProductCancelFeeScheduleDetail) As Integer Implements IProductCancelFeeScheduleDetails.Add
    MyBase.Add(Item)
    Return Me.Count - 1
  End Function

  Public Shadows Function AddNew() As IProductCancelFeeScheduleDetail Implements IProductCancelFeeScheduleDetails.AddNew
    Return MyBase.AddNew()
  End Function

  ''' <summary>
  ''' Marks the object from BaseCreateNew as new before returning it, so a later save can treat it
  ''' as an insert and not an update.
  ''' </summary>
  Public Shadows Function CreateNew() As IProductCancelFeeScheduleDetail Implements IProductCancelFeeScheduleDetails.CreateNew
    Dim bo As IBusinessObject

    bo = MyBase.BaseCreateNew()
    bo.IsNewObjectFlag = True
    Return bo
  End Function

  Public Sub Remove(ByVal Item As IProductCancelFeeScheduleDetail) Implements IProductCancelFeeScheduleDetails.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region "Public Shared Functions"
  ''' <summary>
  ''' Builds the metadata that drives loading, validation and binding for this object. KeyPosition 1
  ''' to 4 orders the composite key: organization, unit, schedule and minimum units. The first three
  ''' keys are read-only on update, so they can only be set before the first save. Each property
  ''' info is added to objList, and objList is registered on the base Schemas list at the end.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim objList As ISchema = New Schema
    objList.Name = _ListInterface.FullName
    objList.ItemCaption = "Product Cancel Fee Schedule Detail"
    objList.TableName = "Product_Cancel_Fee_Schedule_Detail"
    objList.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim propOrganizationId As New StringValuePropertyInfo
    With propOrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Id"
      .Description = "This value property displays the organization ID to which the Schedule Detail belongs to."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MaxLength = 8
      ' Uppercase capitalization is applied to both organization identifiers; ScheduleId has no
      ' capitalization rule, so its case is kept as entered.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "ORG"
    End With
    objList.Add(propOrganizationId)

    Dim propOrganizationUnitId As New StringValuePropertyInfo
    With propOrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Organization Unit ID to which the Schedule Detail Belongs to."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "ORG"
    End With
    objList.Add(propOrganizationUnitId)

    Dim propScheduleId As New StringValuePropertyInfo
    With propScheduleId
      .Name = "ScheduleId"
      .ColumnName = "SCHEDULE_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Schedule ID"
      .Description = "This value property displays the Product Cancel Fee Schedule ID of Schedule for which the detail is being created."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 3
      .MaxLength = 12
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "varchar"
    End With
    objList.Add(propScheduleId)

    ' The fourth key column, limited to 0 through 999. It is the value Fill filters on together
    ' with the other three keys.
    Dim propMinimumUnitsFromBasisDate As New DecimalValuePropertyInfo
    With propMinimumUnitsFromBasisDate
      .Name = "MinimumUnitsFromBasisDate"
      .ColumnName = "MIN_UNITS_FROM_BASIS_DATE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Min Units from Basis Date"
      .Description = "This value property displays the Min Units From Basis Date."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 4
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "numeric"
    End With
    objList.Add(propMinimumUnitsFromBasisDate)

    ' Same 0 to 999 range as the minimum. It has no key position and is not required, so it may be
    ' left unset.
    Dim propMaximumUnitsToBasisDate As New DecimalValuePropertyInfo
    With propMaximumUnitsToBasisDate
      .Name = "MaximumUnitsToBasisDate"
      .ColumnName = "MAX_UNITS_TO_BASIS_DATE"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Max Units from Basis Date"
      .Description = "This value property displays the Max Units To Basis Date."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "numeric"
    End With
    objList.Add(propMaximumUnitsToBasisDate)

    Dim propCancelFeeAmount As New DecimalValuePropertyInfo
    With propCancelFeeAmount
      .Name = "CancelAmount"
      .ColumnName = "CANCEL_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Cancel Fee Amount"
      .Description = "This value property displays the Cancel Amount."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      ' The maximum allows ten digits before the decimal point and two after it.
      .MaxValue = 9999999999.99D
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "AMOUNT"
    End With
    objList.Add(propCancelFeeAmount)


    Dim propCancelFeePercent As New DecimalValuePropertyInfo
    With propCancelFeePercent
      .Name = "CancelPCT"
      .ColumnName = "CANCEL_PCT"
      .Type = GetType(System.Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Cancel Fee Percent"
      .Description = "This value property displays the Cancellation Percent. "
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      ' Allows values up to 999.999, three decimal places. Both the amount and the percent default
      ' to 0 and are required.
      .MaxValue = 999.999D
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "PERCENTAGE"
    End With
    objList.Add(propCancelFeePercent)

    ' The audit columns are declared here, but the item class exposes them only as read-only
    ' properties, so callers cannot set them through this API.
    Dim propAddedBy As New StringValuePropertyInfo
    With propAddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "USER_ID"
    End With
    objList.Add(propAddedBy)

    Dim propAddedOn As New DateValuePropertyInfo
    With propAddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "This value property displays the date the record was created."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "datetime"
    End With
    objList.Add(propAddedOn)

    Dim propChangedBy As New StringValuePropertyInfo
    With propChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "USER_ID"
    End With
    objList.Add(propChangedBy)

    Dim propChangedOn As New DateValuePropertyInfo
    With propChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "datetime"
    End With
    objList.Add(propChangedOn)

    ' A 64-bit value limited to twelve digits either side of zero, defaulting to 0. The item class
    ' exposes it read-only.
    Dim propConcurrencyId As New LongValuePropertyInfo
    With propConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Include
      .TypeRef = "CONCURRENCY_ID"
    End With
    objList.Add(propConcurrencyId)



    ' Links each detail to its schedule by matching three key fields by name.
    ' MinimumUnitsFromBasisDate is left out, so many details can share one schedule, and MaxOccurs
    ' 1 allows at most one schedule per detail.
    Dim propMasterScheduleInfo As New ListPropertyInfo
    With propMasterScheduleInfo
      .Name = "MasterScheduleInfo"
      .Type = GetType(IProductCancelFeeSchedule)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "MasterScheduleInfo"
      .Description = "This list property displays information about the master schedule."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IProductCancelFeeSchedules)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The three pairs use ValuePropogationFlags.None, so key values are not copied between the
      ' detail and the schedule through this link.
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.AssociatedObject
      .AccessModifier = AccessModifiers.Include
    End With
    objList.Add(propMasterScheduleInfo)

    MyBase.Schemas.Add(objList)

  End Sub

  ''' <summary>
  ''' Shared helper for binding. It looks for a public static PropertyDescriptors method on the
  ''' resolved item type, searching base classes as well. If none exists, it falls back to plain
  ''' TypeDescriptor reflection.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim objType As Type, objMethod As System.Reflection.MethodInfo
    objType = [Global].App.GetAPITypeForInterface(GetType(IProductCancelFeeScheduleDetail))
    objMethod = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
    If (objMethod Is Nothing) Then
      Return ComponentModel.TypeDescriptor.GetProperties(objType)
    Else
      ' Static method, so Invoke takes Nothing as the target and has no arguments. For this item
      ' type it runs the PropertyDescriptors function defined below.
      Return objMethod.Invoke(Nothing, Nothing)
    End If
  End Function

#End Region


End Class

<Serializable()> <Description("Product Cancel Fee Schedule Detail")> _
Public Class ProductCancelFeeScheduleDetail
  Inherits BusinessObject
  Implements IProductCancelFeeScheduleDetail

#Region "Constructors"

  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so the base class builds the object without loaded data.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)

  End Sub

  ''' <summary>
  ''' Used when a row is loaded into a collection; the base class takes its values from the DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)

  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)

  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Ties the item back to its collection class, so code holding only an item can find its
  ''' container type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(ProductCancelFeeScheduleDetails)

    End Get
  End Property

  ''' <summary>
  ''' Every property below follows one pattern: Getter and Setter look up the value by the schema
  ''' Name string. Renaming a property without changing that string breaks the link to the column.
  ''' </summary>
  Public Overridable Property OrganizationId As String Implements IProductCancelFeeScheduleDetail.OrganizationId
    Get
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property
  Public Overridable Property OrganizationUnitId As String Implements IProductCancelFeeScheduleDetail.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property
  Public Overridable Property ScheduleId As String Implements IProductCancelFeeScheduleDetail.ScheduleId
    Get
      Return CStr(Getter("ScheduleId"))
    End Get
    Set(ByVal Value As String)
      Setter("ScheduleId", Value)
    End Set
  End Property
  Public Overridable Property MinimumUnitsFromBasisDate As Decimal Implements IProductCancelFeeScheduleDetail.MinimumUnitsFromBasisDate
    Get
      ' When Getter returns Nothing, CDec gives 0, so an unset value reads as zero and not as
      ' missing.
      Return CDec(Getter("MinimumUnitsFromBasisDate"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("MinimumUnitsFromBasisDate", Value)
    End Set
  End Property
  Public Overridable Property MaximumUnitsToBasisDate As Decimal Implements IProductCancelFeeScheduleDetail.MaximumUnitsToBasisDate
    Get
      Return CDec(Getter("MaximumUnitsToBasisDate"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("MaximumUnitsToBasisDate", Value)
    End Set
  End Property

  Public Overridable Property CancelAmount As Decimal Implements IProductCancelFeeScheduleDetail.CancelAmount
    Get
      Return CDec(Getter("CancelAmount"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("CancelAmount", Value)
    End Set
  End Property

  Public Overridable Property CancelPCT As Decimal Implements IProductCancelFeeScheduleDetail.CancelPCT
    Get
      Return CDec(Getter("CancelPCT"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("CancelPCT", Value)
    End Set
  End Property

  ''' <summary>
  ''' Read-only here; the value can only come from the data source or the base class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements IProductCancelFeeScheduleDetail.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property
  Public Overridable ReadOnly Property AddedOn As Date Implements IProductCancelFeeScheduleDetail.AddedOn
    Get
      ' When Getter returns Nothing, CDate gives the default Date value.
      Return CDate(Getter("AddedOn"))
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedBy As String Implements IProductCancelFeeScheduleDetail.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedOn As Date Implements IProductCancelFeeScheduleDetail.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property
  Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductCancelFeeScheduleDetail.ConcurrencyId
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' Hidden from editor member lists; it returns the associated schedule described by the
  ''' relationship in the schema.
  ''' </summary>
  <EditorBrowsable(EditorBrowsableState.Never)>
  Public Overridable ReadOnly Property MasterScheduleInfo As IProductCancelFeeSchedule Implements IProductCancelFeeScheduleDetail.MasterScheduleInfo
    Get
      Return CType(Getter("MasterScheduleInfo"), IProductCancelFeeSchedule)
    End Get
  End Property

#End Region

#Region "Public Functions"
  ''' <summary>
  ''' Builds the bindable property list for this type. Only properties with BindableAttribute(True)
  ''' are kept, and the twelve names are passed to Sort. MasterScheduleInfo is not in the list.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' The bound 11 gives twelve slots, 0 through 11. Adding a property means raising the bound and
    ' filling the new slot.
    Dim sHideProperties(11) As String, objAttributes(0) As Attribute

    sHideProperties(0) = "OrganizationId"
    sHideProperties(1) = "OrganizationUnitId"
    sHideProperties(2) = "ScheduleId"
    sHideProperties(3) = "MinimumUnitsFromBasisDate"
    sHideProperties(4) = "MaximumUnitsToBasisDate"
    sHideProperties(5) = "CancelAmount"
    sHideProperties(6) = "CancelPCT"

    sHideProperties(7) = "AddedBy"
    sHideProperties(8) = "AddedOn"
    sHideProperties(9) = "ChangedBy"
    sHideProperties(10) = "ChangedOn"
    sHideProperties(11) = "ConcurrencyId"

    objAttributes(0) = New BindableAttribute(True)
    ' The resolved API type is used here, not this class directly, so a registered subclass's
    ' properties are the ones listed and sorted.
    Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IProductCancelFeeScheduleDetail)), objAttributes).Sort(sHideProperties)

  End Function

#End Region
End Class
End Namespace
