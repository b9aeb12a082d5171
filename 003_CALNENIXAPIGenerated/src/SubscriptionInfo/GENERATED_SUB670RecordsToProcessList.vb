' Defines a list type and an item type for rows of the SUB670_RECORDS_TO_PROCESS table, built on
' the CALNENIX business-object base classes. The list's InitializeClass sets its name, its
' namespace, and the concrete list and item types mapped from their interfaces. InitializeSchema
' then describes the columns, the key, and the ranges, lengths and formatting rules.
' InitializeSchema reads _ListInterface, so InitializeClass has to run first. The item class reads
' and writes each field through the base Getter and Setter, keyed by the same property names the
' schema declares, so a rename must change both places. The list's shared PropertyDescriptors
' finds and calls the item's shared PropertyDescriptors by reflection.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace SubscriptionInfo

''' <summary>
''' Bindable and ListBindable mark the collection for data binding, and its members hand out items
''' typed as ISUB670RecordsToProcess rather than as the concrete class.
''' </summary>
<Serializable(), ComponentModel.Bindable(True), Global.System.ComponentModel.Description("A collection of SUB670 Records To Process objects"), ComponentModel.ListBindable(True)> _
Public Class SUB670RecordsToProcessList
Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcessList

#Region " Constructors "
  ''' <summary>
  ''' Each constructor only forwards its arguments to the matching base constructor; the
  ''' SerializationInfo overload is what lets a Serializable list be rebuilt on deserialization.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
    MyBase.new(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


#End Region

#Region " Class Overrides "
    Protected Overrides Sub InitializeClass()
        ' A default name is set only when none is assigned yet, so a name already given is kept.
        If Me.Name.Length = 0 Then Me.Name = "SUB670RecordsToProcessList"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
        ' The list and item types are looked up from their interfaces through
        ' App.GetAPITypeForInterface instead of being named directly, so _ListType and _ItemType
        ' follow whatever that mapping returns.
        _ListInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcessList)
        _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)
        _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Public Members "
  Public Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess
    Get
      ' An index outside 0 to Count-1 yields Nothing instead of an exception: with three items, 0,
      ' 1 and 2 return items while -1 or 3 return Nothing. And evaluates both sides, which is
      ' harmless here because neither comparison has side effects.
      If nIndex >= 0 And nIndex < Items.Count Then Return CType(Items(nIndex), Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)
      Return Nothing
    End Get
  End Property
  Public Overridable Overloads Sub Fill(ByVal SUB670RecordsToProcessIdn As Decimal)
    ' Reset runs first so that only the key criterion below is in Filter when Fill runs; without
    ' it, criteria left from an earlier call would stay alongside it. The key is passed as text
    ' via CStr, so 42D becomes "42".
    Filter.Reset()
    Filter.Add("SUB670RecordsToProcessIdn", CStr(SUB670RecordsToProcessIdn))
    Fill()
  End Sub
  Public Shadows Function Add(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess) As Integer
    MyBase.Add(Item)
    ' Returns the position the item is expected at if the base appends at the end: adding to a
    ' list of two gives Count 3 and a return value of 2.
    Return Me.Count - 1
  End Function

  Public Shadows Function AddNew() As Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess
    ' The base AddNew result is cast to the item interface, and the cast throws
    ' InvalidCastException if the object does not implement it.
    Return CType(MyBase.AddNew(), Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)
  End Function

  Public Shadows Function CreateNew() As Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess
    ' Unlike AddNew, which passes through the base result untouched, this sets IsNewObjectFlag on
    ' the object from BaseCreateNew before returning it as the item interface.
    Dim br As Global.CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    br.IsNewObjectFlag = True
    Return CType(br, Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)
  End Function

  Public Shadows Sub Remove(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)
    MyBase.Remove(Item)
  End Sub

#End Region

#Region " Schema "
    Protected Overrides Sub InitializeSchema()

    ' l is the same Schema object viewed as its property list, so every PropertyInfo added through
    ' l becomes part of s, which is registered only at the end.
    Dim s As Global.CALNENIX.API.Core.ISchema
    Dim l As Global.CALNENIX.API.Core.IPropertyInfoList

    s = New CALNENIX.API.Core.Schema()

    With s
      ' _ListInterface must already be set by InitializeClass; if it is still Nothing, reading
      ' FullName throws a NullReferenceException.
      .Name = Me._ListInterface.FullName
      l = CType(s, Global.CALNENIX.API.Core.IPropertyInfoList)
      .ItemCaption = "SUB670 Records To Process"
      .TableName = "SUB670_RECORDS_TO_PROCESS"
      .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
      ' This is the only property given a KeyPosition, so SUB670_RECORDS_TO_PROCESS_IDN is a
      ' single-column key; it is required and limited to 18 digits on either side of zero.
      Dim dec As Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      dec = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo()
      With dec
        .Name = "SUB670RecordsToProcessIdn"
        .ColumnName = "SUB670_RECORDS_TO_PROCESS_IDN"
        .Type = GetType(Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "SUB670 Records to Process Din"
        .Description = "This value property displays the records to be processed in the batch."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = -999999999999999999D
        .MaxValue = 999999999999999999D
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      l.Add(dec)
      Dim lp As Global.CALNENIX.API.Core.LongValuePropertyInfo
      lp = New Global.CALNENIX.API.Core.LongValuePropertyInfo()
      With lp
        ' The property name ReportingJobId maps to column TRS_JOB_ID, so property and column names
        ' do not always match, and this schema entry is what ties the two together.
        .Name = "ReportingJobId"
        .ColumnName = "TRS_JOB_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Job"
        .Description = "This value property displays the reporting job ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      l.Add(lp)
      Dim svp2 As Global.CALNENIX.API.Core.StringValuePropertyInfo
      svp2 = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
      With svp2
        ' MergeId and OrderNumber are the only string columns without IsRequired; MergeId allows
        ' up to 8000 characters.
        .Name = "MergeId"
        .ColumnName = "MERGE_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Merge ID"
        .Description = "This value property displays the job ID."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      l.Add(svp2)
      Dim svp7 As Global.CALNENIX.API.Core.StringValuePropertyInfo
      svp7 = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
      With svp7
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 4
        ' Subsystem is required, marked Uppercase, and capped at 4 characters.
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      l.Add(svp7)
      Dim svp3 As Global.CALNENIX.API.Core.StringValuePropertyInfo
      svp3 = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
      With svp3
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .MaxLength = 10
        ' OrderNumber declares left padding with the character '0' and a prefix of "1" within a
        ' 10-character limit; these settings are only stored on the property info here.
        .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      l.Add(svp3)
      Dim dec2 As Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      dec2 = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo()
      With dec2
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        ' Although typed Decimal, OrderLineNumber is limited to -999 through 999 and is not
        ' required.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      l.Add(dec2)
      Dim svp4 As Global.CALNENIX.API.Core.StringValuePropertyInfo
      svp4 = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
      With svp4
        .Name = "ShipMasterCustomerId"
        .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Ship-To ID"
        .Description = "This value property displays the ship-to customer's ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length comes from ApplicationRuntimeParameters.CustomerIDLength at the
        ' moment this schema is built, rather than from a fixed number.
        .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      l.Add(svp4)
      Dim ivp2 As Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      ivp2 = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
      With ivp2
        .Name = "ShipSubCustomerId"
        .ColumnName = "SHIP_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Sub ID"
        .Description = "This value property displays the ship-to customer's subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        ' The column is an Integer, but the schema narrows it to -999 through 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      l.Add(ivp2)
      Dim svp12 As Global.CALNENIX.API.Core.StringValuePropertyInfo
      svp12 = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
      With svp12
        ' AddedBy, AddedOn and ConcurrencyId are all required here, yet the item class implements
        ' them as ReadOnly, so no caller can assign them through ISUB670RecordsToProcess.
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      l.Add(svp12)
      Dim dvp2 As Global.CALNENIX.API.Core.DateValuePropertyInfo
      dvp2 = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
      With dvp2
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      l.Add(dvp2)
      Dim lvp2 As Global.CALNENIX.API.Core.LongValuePropertyInfo
      lvp2 = New Global.CALNENIX.API.Core.LongValuePropertyInfo()
      With lvp2
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseBound
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is the only property in this schema with a DefaultValue, which is 0.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      l.Add(lvp2)
      End With
      ' The schema is registered in Schemas only after all eleven property infos have been added
      ' to it.
      Schemas.Add(s)
    End Sub
#End Region

  ''' <summary>
  ''' Finds the concrete item type through the interface mapping and looks for a public shared
  ''' PropertyDescriptors on it, inherited ones included via FlattenHierarchy. Invoke passes no
  ''' instance and no arguments, so the method found must be shared and parameterless. If no such
  ''' method exists, TypeDescriptor.GetProperties describes that type instead.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim mi As System.Reflection.MethodInfo
    Dim t As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess))
    mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

End Class

<Serializable(), Global.System.ComponentModel.Description("SUB670 Records To Process")> _
Public Class SUB670RecordsToProcess
Inherits Global.CALNENIX.API.Core.BusinessObject
Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub
  Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub


  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


  ''' <summary>
  ''' Ties each item back to SUB670RecordsToProcessList as the collection type meant to hold it.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type 
    Get
      Return GetType(SUB670RecordsToProcessList)
    End Get
  End Property

  ''' <summary>
  ''' Every property passes to Getter and Setter a name string that must match the Name set in
  ''' InitializeSchema. If Getter yields Nothing, CType turns it into the type's default, such as 0
  ''' for Decimal, Long or Integer, and Nothing for String.
  ''' </summary>
  Public Overridable Property SUB670RecordsToProcessIdn() As Decimal Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.SUB670RecordsToProcessIdn
    Get
      Return CType(Getter("SUB670RecordsToProcessIdn"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("SUB670RecordsToProcessIdn", Value)
    End Set
  End Property

  Public Overridable Property ReportingJobId() As Long Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.ReportingJobId
    Get
      Return CType(Getter("ReportingJobId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("ReportingJobId", Value)
    End Set
  End Property

  Public Overridable Property MergeId() As String Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.MergeId
    Get
      Return CType(Getter("MergeId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("MergeId", Value)
    End Set
  End Property

  Public Overridable Property Subsystem() As String Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.Subsystem
    Get
      Return CType(Getter("Subsystem"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Subsystem", Value)
    End Set
  End Property

  Public Overridable Property OrderNumber() As String Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.OrderNumber
    Get
      Return CType(Getter("OrderNumber"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OrderNumber", Value)
    End Set
  End Property

  Public Overridable Property OrderLineNumber() As Decimal Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.OrderLineNumber
    Get
      Return CType(Getter("OrderLineNumber"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("OrderLineNumber", Value)
    End Set
  End Property

  Public Overridable Property ShipMasterCustomerId() As String Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.ShipMasterCustomerId
    Get
      Return CType(Getter("ShipMasterCustomerId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ShipMasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property ShipSubCustomerId() As Integer Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.ShipSubCustomerId
    Get
      Return CType(Getter("ShipSubCustomerId"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("ShipSubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy has no setter, so it can only be read; AddedOn and ConcurrencyId below follow the same
  ''' pattern.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property

  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' Dim BindableOnly(10) makes eleven slots, indexes 0 to 10, one for each of the eleven
    ' properties the schema declares.
    Dim BindableOnly(10) as String
    Dim arr(0) as Attribute
    BindableOnly(0) = "SUB670RecordsToProcessIdn"
    BindableOnly(1) = "ReportingJobId"
    BindableOnly(2) = "MergeId"
    BindableOnly(3) = "Subsystem"
    BindableOnly(4) = "OrderNumber"
    BindableOnly(5) = "OrderLineNumber"
    BindableOnly(6) = "ShipMasterCustomerId"
    BindableOnly(7) = "ShipSubCustomerId"
    BindableOnly(8) = "AddedBy"
    BindableOnly(9) = "AddedOn"
    BindableOnly(10) = "ConcurrencyId"
    ' arr holds the single filter attribute BindableAttribute(True), which is passed to
    ' TypeCache.GetProperties together with the concrete item type.
    arr(0) = New System.ComponentModel.BindableAttribute(True)
    Dim pdc As System.ComponentModel.PropertyDescriptorCollection = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670RecordsToProcess)), arr)
    ' PropertyDescriptorCollection.Sort returns a new collection that puts the names in
    ' BindableOnly first, in that order, and any remaining descriptors after them sorted by name.
    Return pdc.Sort(BindableOnly)
  End Function

End Class


End Namespace
