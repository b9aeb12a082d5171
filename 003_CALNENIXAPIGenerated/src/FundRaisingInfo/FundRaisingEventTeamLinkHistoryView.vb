' Loads rows of the FND_EVENT_TEAM_LINK_HISTORY_VW view into a typed collection of read-only
' history items, one per event detail and team pair. InitializeClass names the list and resolves
' the concrete list and item types from their interfaces. InitializeSchema maps each property name
' to a view column and records its type, limits and code lookup. Fill narrows the load to one
' detail and team through the shared Filter and then runs the base Fill. Each item reads its
' values through Getter by the same property names the schema declares, so the names in both
' classes must stay in step. The list's PropertyDescriptors forwards to the item type's own method
' by reflection.
#Region "Imports statements"

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX

#End Region

Namespace FundRaisingInfo

#Region "Code"

''' <summary>
''' Typed collection over the inherited BusinessObjectCollection; every member casts between the
''' base IBusinessObject and IFundRaisingEventTeamLinkHistoryView.
''' </summary>
<Serializable(), _
  ComponentModel.Bindable(True), _
  ComponentModel.ListBindable(True), _
  Description("A collection of Fund Raising Event Team Link History View objects")> _
Public Class FundRaisingEventTeamLinkHistoryViewList
  Inherits BusinessObjectCollection

  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryViewList

#Region " Class Implementation "

  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' Passes the organization and organization unit identifiers to the base collection.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' Creates a named list under a parent business object; a name given here is kept by
  ''' InitializeClass, which fills in a default only when the name is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

    MyBase.New(Name, ParentObject)

  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Sets the identity and type information the base collection uses to build and describe items.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    If Name.Length = 0 Then
      Name = "FundRaisingEventTeamLinkHistoryViewList"
    End If

    CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
    ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field must be set
    ' before the schema is built.
    _ListInterface = GetType(IFundRaisingEventTeamLinkHistoryViewList)
    ' The concrete list and item types come from the application's interface-to-type map, so the
    ' types actually created may be other implementations registered for these interfaces.
    _ListType = App.GetAPITypeForInterface(_ListInterface)

    _ItemInterface = GetType(IFundRaisingEventTeamLinkHistoryView)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

#End Region

#Region " List Access "

  ''' <summary>
  ''' Returns Nothing instead of throwing for an out-of-range index: with three items, indexes 0 to
  ''' 2 return items, while -1 or 3 return Nothing.
  ''' </summary>
  Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView
    Get
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), IFundRaisingEventTeamLinkHistoryView)
      Else
        Return Nothing
      End If
    End Get
  End Property


#End Region

#Region " Object Data Access "

  ''' <summary>
  ''' Loads only the history rows for one event detail and one team; both values go into the filter
  ''' as equality conditions keyed by schema property name.
  ''' </summary>
  Public Overridable Overloads Sub Fill( _
     ByVal FundRaisingEventDetailId As Long, _
     ByVal FundRaisingEventTeamId As Long)

    ' Clearing the filter first keeps conditions from an earlier Fill from piling up on this one.
    Me.Filter.Reset()
    ' These strings must match the schema Name values "FundRaisingEventDetailId" and
    ' "FundRaisingEventTeamId", or the filter will not line up with the view columns.
    Me.Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId)
    Me.Filter.Add("FundRaisingEventTeamId", FundRaisingEventTeamId)
    Me.Fill()

  End Sub

  ''' <summary>
  ''' Returns Count - 1 after adding, which is the last index in the list; for a list that was empty
  ''' the result is 0.
  ''' </summary>
  Public Function Add(ByVal Item As IFundRaisingEventTeamLinkHistoryView) As Integer Implements IFundRaisingEventTeamLinkHistoryViewList.Add

    Call MyBase.Add(CType(Item, IBusinessObject))
    Return Count - 1

  End Function

  Public Function AddNew() As IFundRaisingEventTeamLinkHistoryView Implements IFundRaisingEventTeamLinkHistoryViewList.AddNew

    Return CType(MyBase.AddNew(), IFundRaisingEventTeamLinkHistoryView)

  End Function

  ''' <summary>
  ''' Builds an item through the base factory and sets IsNewObjectFlag to True, so the base classes
  ''' treat it as a new object rather than one loaded from the view.
  ''' </summary>
  Public Function CreateNew() As IFundRaisingEventTeamLinkHistoryView Implements IFundRaisingEventTeamLinkHistoryViewList.CreateNew

    Dim item As IBusinessObject

    item = MyBase.BaseCreateNew
    item.IsNewObjectFlag = True

    Return CType(item, IFundRaisingEventTeamLinkHistoryView)

  End Function

  Public Sub Remove(ByVal Item As IFundRaisingEventTeamLinkHistoryView) Implements IFundRaisingEventTeamLinkHistoryViewList.Remove

    Call MyBase.Remove(CType(Item, IBusinessObject))

  End Sub

#End Region

#Region " Schema Initialization "

  ''' <summary>
  ''' Describes the view for the base data layer; each property info pairs a property Name with its
  ''' ColumnName and sets type, caption, limits and access, and every one is marked ReadOnly.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim Schema As CALNENIX.API.Core.ISchema
    Dim StringProperty As CALNENIX.API.Core.StringValuePropertyInfo
    Dim CodeProperty As CALNENIX.API.Core.CodePropertyInfo
    Dim LongProperty As CALNENIX.API.Core.LongValuePropertyInfo
    Dim DecimalProperty As CALNENIX.API.Core.DecimalValuePropertyInfo
    Dim IntegerProperty As CALNENIX.API.Core.IntegerValuePropertyInfo

    Schema = New CALNENIX.API.Core.Schema
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Fund Raising Event Team Link History View"
    Schema.TableName = "FND_EVENT_TEAM_LINK_HISTORY_VW"
    ' Marking the source as a View identifies it as a database view rather than a table.
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

    LongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
    With LongProperty
      .Name = "FundRaisingEventDetailId"
      .ColumnName = "FND_EVENT_DETAIL_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Fund Raising Event Detail Id"
      .Description = "Fund Raising Event Detail Id"
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition orders the composite key: the event detail id comes first and the team id
      ' second.
      .KeyPosition = 1
      ' The range allows up to twelve digits either side of zero, from -999999999999 to
      ' 999999999999.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(LongProperty)

    LongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
    With LongProperty
      .Name = "FundRaisingEventTeamId"
      .ColumnName = "FND_EVENT_TEAM_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Fund Raising Event Team Id"
      .Description = "Fund Raising Event Team Id"
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "BIGINT"
    End With
    Schema.Add(LongProperty)

    StringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With StringProperty
      .Name = "TeamName"
      .ColumnName = "TEAM_NAME"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Team Name"
      .Description = "Team Name"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    Schema.Add(StringProperty)

    DecimalProperty = New CALNENIX.API.Core.DecimalValuePropertyInfo
    With DecimalProperty
      .Name = "TeamGoalAmount"
      .ColumnName = "TEAM_GOAL_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Goal Amount"
      .Description = "Team Goal Amount"
      .IsValueType = True
      .IsRequired = True
      ' A goal amount starts at zero, and the limits allow thirteen integer digits with two
      ' decimal places.
      .DefaultValue = 0.0
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "AMOUNT"
    End With
    Schema.Add(DecimalProperty)

    StringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With StringProperty
      .Name = "TeamMessage"
      .ColumnName = "TEAM_MESSAGE"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Team Notes"
      .Description = "Team Notes"
      .IsValueType = True
      .MaxLength = 255
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "LONG_DESCRIPTION"
    End With
    Schema.Add(StringProperty)

    StringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With StringProperty
      .Name = "LinkedCompanyMasterCustomerId"
      .ColumnName = "LINKED_COMPANY_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Company Master Customer Id"
      .Description = "Linked Company Master Customer Id"
      .IsValueType = True
      ' The maximum length comes from the runtime CustomerIDLength parameter instead of a fixed
      ' number, and the value is set to numeric-only capitalization with left padding using the
      ' character 0.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.NumericOnly
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(StringProperty)

    IntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
    With IntegerProperty
      .Name = "LinkedCompanySubCustomerId"
      .ColumnName = "LINKED_COMPANY_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Company Sub Customer Id"
      .Description = "Linked Company Sub Customer Id"
      .IsValueType = True
      ' The sub customer id is limited to three digits either side of zero, from -999 to 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(IntegerProperty)

    StringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With StringProperty
      .Name = "LinkedCompanyName"
      .ColumnName = "LINKED_COMPANY_NAME"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Company Name"
      .Description = "Linked Company Name"
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "FULL_NAME"
    End With
    Schema.Add(StringProperty)

    StringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With StringProperty
      .Name = "EventName"
      .ColumnName = "EVENT_NAME"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Normal
      .Caption = "Event Name"
      .Description = "Event Name"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    Schema.Add(StringProperty)

    ' Code properties use the AppCode type with CodeLookup; the Type and SUBSYSTEM parameters
    ' choose the code list the column value is looked up in.
    CodeProperty = New CALNENIX.API.Core.CodePropertyInfo
    With CodeProperty
      .Name = "LinkedTeamStatusCode"
      .ColumnName = "LINKED_TEAM_STATUS_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
      .Type = GetType(AppCode)
      .Caption = "Team Status"
      .Description = "Linked Team Status Code"
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .Parameters.Add(New CodeParameter("Type", "LINKED_TEAM_STATUS", False))
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
    End With
    Schema.Add(CodeProperty)

    CodeProperty = New CALNENIX.API.Core.CodePropertyInfo
    With CodeProperty
      .Name = "LinkedTeamTypeCode"
      .ColumnName = "LINKED_TEAM_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
      .Type = GetType(AppCode)
      .Caption = "Team Type"
      .Description = "Team Type"
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .Parameters.Add(New CodeParameter("Type", "TEAM_TYPE", False))
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
    End With
    Schema.Add(CodeProperty)

    ' FiscalYear is also a code lookup; in the item class it is the only property with a setter.
    CodeProperty = New CALNENIX.API.Core.CodePropertyInfo
    With CodeProperty
      .Name = "FiscalYear"
      .ColumnName = "FISCAL_YEAR"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
      .Type = GetType(AppCode)
      .Caption = "Fiscal Year"
      .Description = "Fiscal Year"
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FND_FISCAL_YEAR", False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
    End With
    Schema.Add(CodeProperty)

    ' The finished schema is registered on the list only after every property has been added.
    Schemas.Add(Schema)

  End Sub

#End Region

#Region " Property Descriptors "

  ''' <summary>
  ''' Uses reflection so that the list describes its items the same way the item type does.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

    Dim ti As Type
    Dim mi As MethodInfo
    Dim pdc As ComponentModel.PropertyDescriptorCollection

    ti = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView))

    ' FlattenHierarchy together with Static also finds a public static PropertyDescriptors
    ' declared on a base class of the resolved type.
    mi = ti.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)
    ' If the resolved item type has no such method, TypeDescriptor.GetProperties returns all of
    ' its public properties, without the Bindable filter or the fixed order.
    If mi Is Nothing Then
      pdc = ComponentModel.TypeDescriptor.GetProperties(ti)
    Else
      ' The method is static and takes no arguments, so it is invoked with Nothing for both the
      ' target and the arguments.
      pdc = CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End If

    Return pdc

  End Function

#End Region

End Class

''' <summary>
''' A read-only row of the team link history view; values come from the row held by the base
''' BusinessObject and are read by property name.
''' </summary>
<Serializable(), _
  Description("Fund Raising Event Team Link History View")> _
Public Class FundRaisingEventTeamLinkHistoryView
  Inherits BusinessObject

  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView

#Region " Class Implementation "

  Public Sub New()

    MyBase.New()

  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)

    MyBase.New(Container)

  End Sub

  Public Sub New( _
     ByVal Container As IBusinessObjectCollection, _
     ByVal Row As DataRow)

    MyBase.New(Container, Row)

  End Sub

  Public Sub New(ByVal Schema As ISchema)

    MyBase.New(Schema)

  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Links the item back to FundRaisingEventTeamLinkHistoryViewList as its owning collection type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(FundRaisingEventTeamLinkHistoryViewList)
    End Get
  End Property

#End Region

#Region " Object Data Access "

  ''' <summary>
  ''' The two KeyField properties match KeyPosition 1 and 2 in the list schema, and ReadOnly is also
  ''' stated at the field level.
  ''' </summary>
  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.KeyField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("FundRaisingEventDetailId")> _
    Public Overridable ReadOnly Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventTeamLinkHistoryView.FundRaisingEventDetailId
    Get
      Return CType(Getter("FundRaisingEventDetailId"), Long)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.KeyField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("FundRaisingEventTeamId")> _
    Public Overridable ReadOnly Property FundRaisingEventTeamId() As Long Implements IFundRaisingEventTeamLinkHistoryView.FundRaisingEventTeamId
    Get
      Return CType(Getter("FundRaisingEventTeamId"), Long)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("TeamName")> _
    Public Overridable ReadOnly Property TeamName() As String Implements IFundRaisingEventTeamLinkHistoryView.TeamName
    Get
      Return CType(Getter("TeamName"), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("TeamGoalAmount")> _
    Public Overridable ReadOnly Property TeamGoalAmount() As Decimal Implements IFundRaisingEventTeamLinkHistoryView.TeamGoalAmount
    Get
      Return CType(Getter("TeamGoalAmount"), Decimal)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("TeamMessage")> _
    Public Overridable ReadOnly Property TeamMessage() As String Implements IFundRaisingEventTeamLinkHistoryView.TeamMessage
    Get
      Return CType(Getter("TeamMessage"), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("LinkedTeamStatusCode")> _
    Public Overridable ReadOnly Property LinkedTeamStatusCode() As ICode Implements IFundRaisingEventTeamLinkHistoryView.LinkedTeamStatusCode
    Get
      Return CType(Getter("LinkedTeamStatusCode"), ICode)
    End Get
  End Property

  ''' <summary>
  ''' The True argument makes Getter return the code as a string instead of an ICode.
  ''' Browsable(False) hides the property from designers, and since it has no Bindable attribute,
  ''' PropertyDescriptors also leaves it out.
  ''' </summary>
  <Browsable(False)> _
    Public ReadOnly Property LinkedTeamStatusCodeString() As String
    Get
      Return CType(Getter("LinkedTeamStatusCode", True), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("LinkedCompanyMasterCustomerId")> _
    Public Overridable ReadOnly Property LinkedCompanyMasterCustomerId() As String Implements IFundRaisingEventTeamLinkHistoryView.LinkedCompanyMasterCustomerId
    Get
      Return CType(Getter("LinkedCompanyMasterCustomerId"), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("LinkedCompanySubCustomerId")> _
    Public Overridable ReadOnly Property LinkedCompanySubCustomerId() As Integer Implements IFundRaisingEventTeamLinkHistoryView.LinkedCompanySubCustomerId
    Get
      Return CType(Getter("LinkedCompanySubCustomerId"), Integer)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("LinkedCompanyName")> _
    Public Overridable ReadOnly Property LinkedCompanyName() As String Implements IFundRaisingEventTeamLinkHistoryView.LinkedCompanyName
    Get
      Return CType(Getter("LinkedCompanyName"), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("LinkedTeamTypeCode")> _
    Public Overridable ReadOnly Property LinkedTeamTypeCode() As ICode Implements IFundRaisingEventTeamLinkHistoryView.LinkedTeamTypeCode
    Get
      Return CType(Getter("LinkedTeamTypeCode"), ICode)
    End Get
  End Property

  <Browsable(False)> _
    Public ReadOnly Property LinkedTeamTypeCodeString() As String
    Get
      Return CType(Getter("LinkedTeamTypeCode", True), String)
    End Get
  End Property

  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("EventName")> _
    Public Overridable ReadOnly Property EventName() As String Implements IFundRaisingEventTeamLinkHistoryView.EventName
    Get
      Return CType(Getter("EventName"), String)
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other fields, this property has a Set that writes through Setter, so the fiscal
  ''' year code can be changed on a loaded item.
  ''' </summary>
  <Bindable(True), _
    DatabaseField(DatabaseFieldTypeEnum.ValueField, DatabaseFieldTypeEnum.ReadOnly), _
    Description("FiscalYear")> _
    Public Overridable Property FiscalYear() As ICode Implements IFundRaisingEventTeamLinkHistoryView.FiscalYear
    Get
      Return CType(Getter("FiscalYear"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("FiscalYear", Value)
    End Set
  End Property

  <Browsable(False)> _
    Public Property FiscalYearString() As String
    Get
      Return CType(Getter("FiscalYear", True), String)
    End Get
    Set(ByVal Value As String)
      ' Looks up Value in the code list reached through the current FiscalYear code, then stores
      ' the matching code object through the FiscalYear setter. This depends on FiscalYear already
      ' holding a code object when the string is assigned.
      Me.FiscalYear = Me.FiscalYear.List(Value).ToCodeObject
    End Set
  End Property

#End Region

#Region " Property Descriptors "

  ''' <summary>
  ''' Returns the twelve bindable properties in fixed order; the three String helper properties have
  ''' no Bindable attribute and are filtered out.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    Dim pdc As PropertyDescriptorCollection
    Dim a(0) As System.Attribute
    ' An upper bound of 11 gives twelve slots, one for each bindable property, with the two key
    ' fields first.
    Dim sort(11) As String

    sort(0) = "FundRaisingEventDetailId"
    sort(1) = "FundRaisingEventTeamId"
    sort(2) = "TeamName"
    sort(3) = "TeamGoalAmount"
    sort(4) = "TeamMessage"
    sort(5) = "LinkedTeamStatusCode"
    sort(6) = "LinkedCompanyMasterCustomerId"
    sort(7) = "LinkedCompanySubCustomerId"
    sort(8) = "LinkedCompanyName"
    sort(9) = "LinkedTeamTypeCode"
    sort(10) = "EventName"
    sort(11) = "FiscalYear"

    a(0) = New System.ComponentModel.BindableAttribute(True)
    ' The attribute filter keeps properties marked Bindable(True), and the set is read from the
    ' type registered for the item interface.
    pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventTeamLinkHistoryView)), a)

    ' Properties named in sort come first in array order, and any others follow alphabetically.
    Return pdc.Sort(sort)

  End Function

#End Region

End Class

#End Region

End Namespace
