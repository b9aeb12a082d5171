Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

  ''' <summary>
  ''' A generated collection of Fundraising Event Budget View objects
  ''' </summary>

  <System.Serializable()> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Description("A collection of Fundraising Event Budget View objects")> _
  Public Class FundRaisingEventBudgetViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub


    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub


    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Core Framework Overrides "

    Protected Overrides Sub InitializeClass()

      ' A name given through the constructor is kept; only an empty name gets this default.
      If Name.Length = 0 Then Name = "FundRaisingEventBudgetViewList"

      CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

      ' InitializeSchema reads _ListInterface.FullName for the schema name, so this must be set
      ' first. The concrete list and item types come from App's mapping of each interface.
      _ListInterface = GetType(IFundRaisingEventBudgetViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(IFundRaisingEventBudgetView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Gets a fundraising Event Budget View object via its position in the Fundraising Event Budget Views list.
    ''' </summary>
    ''' <param name="nIndex">The position in the list of the Fundraising Event Budget View to get</param>
    ''' <value>The Fundraising Event Budget View to get.  Note that the nIndex parameter must contain an integer from 0 to Count-1, otherwise Nothing is returned.</value>
    ''' <returns>A Fundraising Event Budget View object</returns>

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventBudgetView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList.Item
      Get
        ' Any index below 0, or at or above Count, returns Nothing instead of throwing. For
        ' example, index 3 in a list of three returns Nothing, so callers must test the result.
        If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
          Return CType(MyBase.Item(nIndex), IFundRaisingEventBudgetView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Populates the Fundraising Event Budget Views list with the views of the given budget.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventBudgetId As Long)
      ' Clearing first stops conditions left from an earlier Fill from combining with the budget
      ' id.
      Filter.Reset()
      Filter.Add("FundRaisingEventBudgetId", FundRaisingEventBudgetId)
      ' The parameterless Fill loads using the filter just set.
      Fill()
    End Sub

    ''' <summary>
    ''' Add an Fundraising Event Budget View object to this collection
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingEventBudgetView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Returns the new item's position, which holds only while the base Add appends at the end.
      ' For example, adding to an empty list returns 0.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Creates a new Fundraising Event Budget View object and adds it to ths collection
    ''' </summary>
    ''' <returns>A new Fundraising Event Budget View object</returns>
    Public Overloads Function AddNew() As IFundRaisingEventBudgetView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList.AddNew
      Return CType(MyBase.AddNew(), IFundRaisingEventBudgetView)
    End Function


    ''' <summary>
    ''' Creates a new Fundraising Event Budget View object 
    ''' </summary>
    ''' <returns>A new Fundraising Event Budget View object</returns>
    Public Overloads Function CreateNew() As IFundRaisingEventBudgetView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList.CreateNew
      ' Unlike AddNew, this creates the object without placing it in the collection, so it is
      ' flagged as new here.
      Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
      Obj.IsNewObjectFlag = True
      Return CType(Obj, IFundRaisingEventBudgetView)
    End Function

    ''' <summary>
    ''' Remove an Fundraising Event Budget View object from this collection
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingEventBudgetView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Initializes the schema object that describes the Fundraising Event Budget View List
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim _Schema As ISchema
      Dim NewProperty As IPropertyInfo

      _Schema = New Schema()

      _Schema.Name = _ListInterface.FullName
      _Schema.ItemCaption = "Fundraising Event Budget View"
      ' Rows come from FND_EVENT_BUDGET_VW, declared as a view and not a table.
      _Schema.TableName = "FND_EVENT_BUDGET_VW"
      _Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      '*** FundRaisingEventBudgetId ***
      NewProperty = New LongValuePropertyInfo
      With CType(NewProperty, LongValuePropertyInfo)
        .Name = "FundRaisingEventBudgetId"
        .ColumnName = "FND_EVENT_BUDGET_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Event Budget Id"
        .Description = "Event Budget Id"
        .IsValueType = True
        .IsRequired = True
        ' This is the only property given a key position, so the budget id alone is this schema's
        ' key.
        .KeyPosition = 1
        .MinValue = 0
        ' Twelve nines: ids range from 0 to 999,999,999,999.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "BIGINT"
        .IsAvailableforAdvancedSearch = True
      End With
      _Schema.Add(NewProperty)

      '*** BudgetName ***
      NewProperty = New StringValuePropertyInfo

      With CType(NewProperty, StringValuePropertyInfo)
        .Name = "BudgetName"
        ' The property name and the column differ: BudgetName reads the DESCRIPTION column.
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Budget Description"
        .Description = "Description"
        .IsValueType = True
        .IsRequired = True
        ' This and each later property are read-only on insert and update; the budget id is not
        ' marked that way.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "LONG_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True
      End With
      _Schema.Add(NewProperty)

      '*** LastCalculatedDate ***
      NewProperty = New DateValuePropertyInfo

      With CType(NewProperty, DateValuePropertyInfo)
        .Name = "LastCalculatedDate"
        .ColumnName = "LAST_CALCULATION_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Last Calc Date"
        .Description = "Last Calc Date"
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      _Schema.Add(NewProperty)

      '*** FundRaisingEventDetailId ***
      NewProperty = New LongValuePropertyInfo
      With CType(NewProperty, LongValuePropertyInfo)
        .Name = "FundRaisingEventDetailId"
        .ColumnName = "FND_EVENT_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Event Id"
        .Description = "Event Id"
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "BIGINT"
      End With
      _Schema.Add(NewProperty)

      '*** Event Name ***
      NewProperty = New StringValuePropertyInfo

      With CType(NewProperty, StringValuePropertyInfo)
        .Name = "EventName"
        .ColumnName = "EVENT_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Event Name"
        .Description = "Name"
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True
      End With
      _Schema.Add(NewProperty)

      ' The schema is registered only after all its properties have been added.
      Schemas.Add(_Schema)
    End Sub

    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim classType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetView))
      ' Looks up a public static PropertyDescriptors on the concrete item type, including one
      ' inherited from a base class through FlattenHierarchy.
      Dim method As System.Reflection.MethodInfo = classType.GetMethod("PropertyDescriptors", _
        System.Reflection.BindingFlags.Public Or _
        System.Reflection.BindingFlags.Static Or _
        System.Reflection.BindingFlags.FlattenHierarchy)

      ' Without such a method, all properties of the type are returned in TypeDescriptor's default
      ' order, with no Bindable filter and no custom sort.
      If method Is Nothing Then
        Return TypeDescriptor.GetProperties(classType)
      Else
        ' The method is static and takes no parameters, so it is invoked with no instance and no
        ' arguments.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
