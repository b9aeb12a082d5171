' Defines a bindable collection of GDPR data export history records, and the record class it
' holds, both mapped to the APP_GDPR_DATA_EXPORT_HISTORY table. InitializeClass resolves the list
' and item interfaces to the concrete API types the application uses. InitializeSchema builds the
' property-to-column map that the base classes work from, and it reads _ListInterface, so it
' depends on InitializeClass having run first. Each record reads and writes its values through
' Getter and Setter, keyed by the property names declared in that schema. The collection's
' Fill(id) narrows the load to a single record id, and both classes expose PropertyDescriptors for
' data binding.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
''' <summary>A collection of Application Gdpr Data Export History objects</summary>
<Serializable(), ComponentModel.Description("A collection of Application Gdpr Data Export History objects"), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
Public Class ApplicationGdprDataExportHistories
Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements API.ApplicationInfo.IApplicationGdprDataExportHistories

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Protected Overrides Sub InitializeClass()

    ' A name passed through the (Name, ParentObject) constructor is kept; only an empty name is
    ' replaced with the default collection name.
    If Name.Length = 0 Then Name = "ApplicationGdprDataExportHistories"

    CALNENIXNamespace = NamespaceEnum.ApplicationInfo
    _ListInterface = GetType(API.ApplicationInfo.IApplicationGdprDataExportHistories)
    ' The list and item types come from App.GetAPITypeForInterface rather than being fixed here,
    ' so instances are built from whatever concrete type is registered for each interface.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(API.ApplicationInfo.IApplicationGdprDataExportHistory)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  Public Overloads ReadOnly Property Item(nIndex As Integer) As API.ApplicationInfo.IApplicationGdprDataExportHistory Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.Item
    Get
      ' An out-of-range index returns Nothing instead of throwing: with three items, an index of 3
      ' or -1 yields Nothing.
      If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationGdprDataExportHistory)
      Return Nothing
    End Get
  End Property

  Public Overridable Overloads Sub Fill(ApplicationGdprDataExportHistoryId As String) Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.Fill
    ' Reset clears any earlier conditions, so the parameterless Fill that follows loads using only
    ' the id condition.
    Filter.Reset()
    Filter.Add("ApplicationGdprDataExportHistoryId", ApplicationGdprDataExportHistoryId)
    Fill()
  End Sub

  Public Function Add(Item As API.ApplicationInfo.IApplicationGdprDataExportHistory) As Integer Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.Add
    MyBase.Add(CType(Item, Core.IBusinessObject))
    ' The index returned assumes the base Add appends at the end: with two items, Count becomes 3
    ' after the add and 2 is returned.
    Return Count - 1
  End Function

  Public Function AddNew() As API.ApplicationInfo.IApplicationGdprDataExportHistory Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.AddNew
    ' Going through BindingList(Of IBusinessObject).AddNew creates the item by the binding path,
    ' which adds it to the list and lets bound controls cancel or commit the pending row.
    Return CType(CType(Me, ComponentModel.BindingList(Of Core.IBusinessObject)).AddNew(), API.ApplicationInfo.IApplicationGdprDataExportHistory)
  End Function

  Public Function CreateNew() As API.ApplicationInfo.IApplicationGdprDataExportHistory Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.CreateNew
    ' The object comes from BaseCreateNew and is flagged as new here before it is returned to the
    ' caller.
    Dim bo As Core.IBusinessObject = BaseCreateNew()
    bo.IsNewObjectFlag = True
    Return CType(bo, API.ApplicationInfo.IApplicationGdprDataExportHistory)
  End Function

  Public Sub Remove(Item As API.ApplicationInfo.IApplicationGdprDataExportHistory) Implements API.ApplicationInfo.IApplicationGdprDataExportHistories.Remove
    MyBase.Remove(CType(Item, Core.IBusinessObject))
  End Sub

  Protected Overrides Sub InitializeSchema()
    Dim schema As Core.ISchema = New Core.Schema()
    With schema
      ' The schema is named after the list interface's full name, taken from the _ListInterface
      ' value set in InitializeClass.
      .Name = _ListInterface.FullName
      .ItemCaption = "Application Gdpr Data Export History"
      .TableName = "APP_GDPR_DATA_EXPORT_HISTORY"
      .DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      Dim historyIdProperty As New Core.StringValuePropertyInfo()
      With historyIdProperty
        ' Each property's Name is the key that Getter and Setter use, and ColumnName is the table
        ' column it maps to; the two must stay consistent with the record class below.
        .Name = "ApplicationGdprDataExportHistoryId"
        .ColumnName = "APP_GDPR_DATA_EXPORT_HISTORY_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Application Gdpr Data Export History Id"
        .Description = "Application Gdpr Data Export History Id"
        .IsValueType = True
        .IsRequired = True
        ' This is the only property with a KeyPosition, so the export history id alone identifies
        ' a row, at up to 9 characters.
        .KeyPosition = 1
        .MaxLength = 9
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(historyIdProperty)

      Dim masterCustomerIdProperty As New Core.StringValuePropertyInfo()
      With masterCustomerIdProperty
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The maximum length is read from the runtime parameters each time the schema is built, so
        ' it can differ between installations instead of being a fixed width.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.CapitalizeAll
        ' The value is set to capitalize all letters and to pad on the left with "0" and no
        ' prefix; if padding fills to MaxLength, a length of 8 would store 123 as 00000123.
        .PaddingDirection = StringPaddingDirectionEnum.StringPaddingLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "CUSTOMER_ID"
      End With
      .Add(masterCustomerIdProperty)

      Dim subCustomerIdProperty As New Core.StringValuePropertyInfo()
      With subCustomerIdProperty
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The sub customer id has a fixed maximum of 5 characters and, unlike the master id, no
        ' padding or capitalization rules.
        .MaxLength = 5
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "SUB_SEQUENCE"
      End With
      .Add(subCustomerIdProperty)

      Dim dateRequestedProperty As New Core.DateValuePropertyInfo()
      ' Neither DateRequested nor DateFulfilled is marked required, unlike the id, customer and
      ' audit user fields.
      With dateRequestedProperty
        .Name = "DateRequested"
        .ColumnName = "DATE_REQUESTED"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Date Requested"
        .Description = "Date Requested"
        .IsValueType = True
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      .Add(dateRequestedProperty)

      Dim dateFulfilledProperty As New Core.DateValuePropertyInfo()
      With dateFulfilledProperty
        .Name = "DateFulfilled"
        .ColumnName = "DATE_FULFILLED"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Date Fulfilled"
        .Description = "Date Fulfilled"
        .IsValueType = True
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      .Add(dateFulfilledProperty)

      Dim addedByProperty As New Core.StringValuePropertyInfo()
      With addedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' AddedBy and ChangedBy are both required, limited to 20 characters and uppercased, but
        ' only AddedBy is given a default value.
        .IsRequired = True
        .DefaultValue = "user_name"
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.CapitalizeAll
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "USER_ID"
      End With
      .Add(addedByProperty)

      Dim addedOnProperty As New Core.DateValuePropertyInfo()
      With addedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        ' Date.Today.Date is evaluated when InitializeSchema runs, so this default is the date the
        ' schema was built, not the date a record is saved.
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      .Add(addedOnProperty)

      Dim changedByProperty As New Core.StringValuePropertyInfo()
      With changedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.CapitalizeAll
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "USER_ID"
      End With
      .Add(changedByProperty)

      Dim changedOnProperty As New Core.DateValuePropertyInfo()
      With changedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      .Add(changedOnProperty)

      Dim concurrencyIdProperty As New Core.StringValuePropertyInfo()
      With concurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' The concurrency id is held as a string with a default of "0" and up to 9 characters.
        .DefaultValue = "0"
        .MaxLength = 9
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(concurrencyIdProperty)

    End With
    ' The completed schema is only registered with the collection at this point, after every
    ' property has been added.
    Schemas.Add(schema)
  End Sub

  Public Overloads Shared Function PropertyDescriptors() As system.ComponentModel.PropertyDescriptorCollection
    Dim apiType As Type = App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprDataExportHistory))
    ' Static together with FlattenHierarchy also finds a public shared PropertyDescriptors
    ' declared on a base class of the resolved type.
    Dim propertyDescriptorsMethod As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
    ' When the resolved type offers no such method, the standard TypeDescriptor property list for
    ' that type is used instead.
    If propertyDescriptorsMethod Is Nothing Then Return TypeDescriptor.GetProperties(apiType)
    ' The method is shared and takes no parameters, so it is invoked with no target and no
    ' arguments.
    Return CType(propertyDescriptorsMethod.Invoke(Nothing, Nothing), system.ComponentModel.PropertyDescriptorCollection)
  End Function

End Class

''' <summary>Application Gdpr Data Export History</summary>
<Serializable(), ComponentModel.Description("Application Gdpr Data Export History")> _
Public Class ApplicationGdprDataExportHistory
Inherits Core.BusinessObject
  Implements API.ApplicationInfo.IApplicationGdprDataExportHistory

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As Core.ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <Summary>
  ''' Child classes should override this function and return the Type of the Container
  ''' </Summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      ' This links a record back to ApplicationGdprDataExportHistories, the collection class whose
      ' schema defines its columns.
      Return GetType(ApplicationGdprDataExportHistories)
    End Get
  End Property

  Public Overridable Property ApplicationGdprDataExportHistoryId As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.ApplicationGdprDataExportHistoryId
    Get
      ' The string passed to Getter and Setter must match a schema property Name exactly; renaming
      ' one side without the other breaks the lookup.
      Return CStr(Getter("ApplicationGdprDataExportHistoryId"))
    End Get
    Set
      Setter("ApplicationGdprDataExportHistoryId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.MasterCustomerId
    Get
      Return CStr(Getter("MasterCustomerId"))
    End Get
    Set
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.SubCustomerId
    Get
      Return CStr(Getter("SubCustomerId"))
    End Get
    Set
      Setter("SubCustomerId", Value)
    End Set
  End Property

  Public Overridable Property DateRequested As Date Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.DateRequested
    Get
      ' The stored value is converted with CDate, so the getter returns a Date rather than the raw
      ' object that Getter supplies.
      Return CDate(Getter("DateRequested"))
    End Get
    Set
      Setter("DateRequested", Value)
    End Set
  End Property

  Public Overridable Property DateFulfilled As Date Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.DateFulfilled
    Get
      Return CDate(Getter("DateFulfilled"))
    End Get
    Set
      Setter("DateFulfilled", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit and concurrency properties have getters only and never call Setter, so this class
  ''' gives callers no way to write them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As String Implements API.ApplicationInfo.IApplicationGdprDataExportHistory.ConcurrencyId
    Get
      Return CStr(Getter("ConcurrencyId"))
    End Get
  End Property

  Public Overloads Shared Function PropertyDescriptors() As system.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are upper indexes, so SortOrder(9) holds ten names, one for each property in
    ' the schema.
    Dim SortOrder(9) As String
    Dim Attributes(0) As Attribute

    SortOrder(0) = "ApplicationGdprDataExportHistoryId"
    SortOrder(1) = "MasterCustomerId"
    SortOrder(2) = "SubCustomerId"
    SortOrder(3) = "DateRequested"
    SortOrder(4) = "DateFulfilled"
    SortOrder(5) = "AddedBy"
    SortOrder(6) = "AddedOn"
    SortOrder(7) = "ChangedBy"
    SortOrder(8) = "ChangedOn"
    SortOrder(9) = "ConcurrencyId"

    ' Bindable(True) is passed together with the resolved item type to
    ' App.TypeCache.GetProperties.
    Attributes(0) = New BindableAttribute(True)

    Dim Descriptors As system.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprDataExportHistory)), Attributes)
    ' PropertyDescriptorCollection.Sort returns a new collection with the listed names first, in
    ' this order, followed by any remaining descriptors sorted by name.
    Return Descriptors.Sort(SortOrder)
  End Function

End Class

End Namespace
