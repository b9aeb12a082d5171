' Provides a typed list of sales territory goal business objects on top of the shared
' BusinessObjectCollection base. InitializeClass names the list and resolves its concrete list and
' item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema describes
' how each goal property maps to a column of the SFA_SALES_TERRITORY_GOAL table, links each goal
' to its sales territory, and registers that schema with the base. Fill by id loads rows through
' the base Filter and Fill. The item accessors cast between the base's untyped objects and the
' goal interface.
Option Explicit On 

Imports System
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace SalesForceAutomationInfo

  ''' <summary>
  ''' The ListBindable and Bindable attributes mark the collection for data binding as a list.
  ''' Serializable works with the SerializationInfo constructor below so the object can be
  ''' serialized and rebuilt.
  ''' </summary>
  <DescriptionAttribute("A collection of Sales Force Automation Sales Territory Goal objects")> _
  <Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class SalesForceAutomationSalesTerritoryGoals
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals


#Region " REGION: Lifecycle Management "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base constructor unchanged; this
    ''' class does no checking of them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Passes the given name and parent object to the base, so InitializeClass keeps that name and
    ''' does not apply the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, _
               ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    'Presentation Framework serialization requires this constructor
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      ' Forwards the serialized state to the base, which rebuilds the collection from it.
      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Runs as an override of the base hook and sets the name, namespace and the four type fields
    ''' that InitializeSchema and the item methods rely on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
     
      ' Only an empty name is replaced, so a name passed to the constructor wins over the class
      ' default.
      If Me.Name.Length = 0 Then Name = "SalesForceAutomationSalesTerritoryGoals"
      Me.CALNENIXNamespace = NamespaceEnum.SalesForceAutomationInfo
      _ListInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals)
      ' The list and item types are looked up from their interfaces rather than named directly.
      ' The concrete classes therefore come from whatever App registers for each interface.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#End Region

#Region " REGION: Public Properties, Items, and Accessors "

    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal _
                                        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals.Item
      Get
        ' An index outside 0 to Count minus 1 returns Nothing rather than throwing. With three
        ' items, index 3 or index -1 both give Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the goal whose key equals the given id, replacing the filter's earlier criteria.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SalesTerritoryGoalId As Long)

      ' Clearing first makes the lookup run on this id alone, instead of combining with criteria
      ' left in Filter from earlier calls.
      Filter.Reset()

      ' Add filter values to retrieve a Sales Force Automation Sales Territory Goal object
      Filter.Add("SalesTerritoryGoalId", CStr(SalesTerritoryGoalId))

      ' The parameterless base Fill performs the load using the filter built above.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal) As Integer _
                         Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals.Add

      MyBase.Add(Item)
      ' Returns the new item's position on the basis that the base appends it at the end. With two
      ' items already present, the returned index is 2.
      Return Me.Count - 1

    End Function

    Public Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal _
                                  Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals.AddNew

      ' DirectCast raises InvalidCastException if the base hands back an object that does not
      ' implement the goal interface.
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal _
                                Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals.CreateNew

      ' Unlike AddNew, this path goes through BaseCreateNew and then sets IsNewObjectFlag on the
      ' result before returning it as a goal.
      Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return DirectCast(Item, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)

    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal) _
                                Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " REGION: Schema Management "

    ''' <summary>
    ''' Builds one schema describing every goal property, in the order it is added, and registers it
    ''' with the base at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim propInfoSalesTerritoryGoalId As New CALNENIX.API.Core.LongValuePropertyInfo()
      Dim propInfoOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
      Dim propInfoOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
      Dim propInfoSalesTerritory As New CALNENIX.API.Core.StringValuePropertyInfo()
      Dim propInfoBeginDate As New CALNENIX.API.Core.DateValuePropertyInfo()
      Dim propInfoEndDate As New CALNENIX.API.Core.DateValuePropertyInfo()
      Dim propInfoGoalAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo()
      Dim propInfoGoalPeriodCode As New CALNENIX.API.Core.CodePropertyInfo()
      Dim propInfoComments As New CALNENIX.API.Core.StringValuePropertyInfo()
      Dim propInfoSalesTerritoryInfo As New CALNENIX.API.Core.ListPropertyInfo()
      Dim propInfoTotalSalesTerritoryBaseOrderAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo()
      Dim propInfoTotalSalesTerritoryBaseProformaOrderAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo()
      Dim propInfoTotalSalesTerritoryBaseCancelledOrderAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo()


      ' The schema is keyed by the full name of the list interface, so it matches the
      ' _ListInterface set in InitializeClass.
      Dim objSchema As ISchema = New Schema()
      objSchema.Name = _ListInterface.FullName
      objSchema.ItemCaption = "Sales Force Automation Sales Territory Goal"
      objSchema.TableName = "SFA_SALES_TERRITORY_GOAL"
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Add primary key fields
      With propInfoSalesTerritoryGoalId
        .Name = "SalesTerritoryGoalId"
        .ColumnName = "SFA_SALES_TERRITORY_GOAL_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sales Territory Goal Id"
        .Description = "Sales Force Automation Sales Territory Goal Id"
        .IsValueType = True
        ' The key is auto-numbered, required and first in key order. Its range runs from 0 to
        ' 999999999999, which is twelve nines.
        .IsAutoNumbered = True
        .IsRequired = True
        ' IsReadOnly.OnUpdate is set on the key and on each organization and territory field.
        ' These values can be given when a goal is inserted but are flagged read-only for updates.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      objSchema.Add(propInfoSalesTerritoryGoalId)

      With propInfoOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        ' Organization ids are limited to 8 characters and carry the Upper capitalization rule, so
        ' for example "abc" is held as "ABC".
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      objSchema.Add(propInfoOrganizationId)

      With propInfoOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      ' The organization unit id has the same length and case rules as the organization id.
      objSchema.Add(propInfoOrganizationUnitId) 

      With propInfoSalesTerritory
        .Name = "SalesTerritory"
        .ColumnName = "SALES_TERRITORY"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sales Territory"
        .Description = "Sales Territory"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24        
        .AccessModifier = AccessModifiers.Public
        ' The territory code allows up to 24 characters and, together with the two organization
        ' ids, forms the join to the sales territory further down.
        .TypeRef = "PRODUCT_CODE"
      End With
      objSchema.Add(propInfoSalesTerritory)

      With propInfoBeginDate
        .Name = "BeginDate"
        .ColumnName = "BEGIN_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Begin Date"
        .Description = "Begin Date"
        .IsValueType = True
        .IsRequired = True
        ' The default begin date takes the date part of App.ServerDateTime, read once when this
        ' schema is built.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      objSchema.Add(propInfoBeginDate)

      ' The end date is optional, unlike the required begin date, and has no default.
      With propInfoEndDate
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "End Date"
        .Description = "End Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      objSchema.Add(propInfoEndDate)

      With propInfoGoalAmount
        .Name = "GoalAmount"
        .ColumnName = "GOAL_AMOUNT"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Goal Amount"
        .Description = "Goal Amount"
        .IsValueType = True
        .IsRequired = True
        ' The goal amount defaults to 0 and is bounded from 0 to 9999999999999.99. That is
        ' thirteen integer digits plus two decimals.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      objSchema.Add(propInfoGoalAmount)

      With propInfoComments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      objSchema.Add(propInfoComments)

      ' The audit fields follow. AddedBy is required, while ChangedBy and ChangedOn are not.
      Dim propInfoAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With propInfoAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(propInfoAddedBy)

      Dim propInfoAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With propInfoAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Unlike the begin date, this default uses DateTime.Today, the local machine's date, also
        ' fixed when the schema is built.
        .DefaultValue = DateTime.Today.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      objSchema.Add(propInfoAddedOn)

      Dim propInfoChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With propInfoChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(propInfoChangedBy)

      Dim propInfoChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With propInfoChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      objSchema.Add(propInfoChangedOn)

      Dim propInfoConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo()
      With propInfoConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' The concurrency id starts at 0, is required, and may range from -999999999999 to
        ' 999999999999.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      objSchema.Add(propInfoConcurrencyId)

      ' This is a code property rather than a data property. The Type and Subsystem parameters,
      ' GOAL_PERIOD and SFA, narrow which codes it takes, and it is not marked required.
      With propInfoGoalPeriodCode
        .Name = "GoalPeriodCode"
        .ColumnName = "GOAL_PERIOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Goal Period"
        .Description = "Goal Period Code"
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "GOAL_PERIOD", False))
        .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
      End With
      objSchema.Add(propInfoGoalPeriodCode)

      ' This property has no column. It is a composite relationship yielding zero or one sales
      ' territory, matched when OrganizationId, OrganizationUnitId and SalesTerritory all equal
      ' the same-named target properties.
      With propInfoSalesTerritoryInfo
        .Name = "SalesTerritoryInfo"
        .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
        .PropertyType = PropertyTypeEnum.ListableProperty
        .Caption = "SalesTerritoryInfo"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories)                
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("SalesTerritory", "SalesTerritory", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composite
        .AccessModifier = AccessModifiers.Public
      End With
      objSchema.Add(propInfoSalesTerritoryInfo)

      'add new property
      With propInfoTotalSalesTerritoryBaseOrderAmount
        ' None of the three total properties is given a ColumnName, unlike the table fields above.
        ' Each defaults to 0.
        .Name = "TotalSalesTerritoryBaseOrderAmount"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Total Sales Territory Base Order Amount "
        .Description = "Total Sales Territory Base Order Amount "
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = 0
      End With
      objSchema.Add(propInfoTotalSalesTerritoryBaseOrderAmount)

      'add new property
      With propInfoTotalSalesTerritoryBaseProformaOrderAmount
        .Name = "TotalSalesTerritoryBaseProformaOrderAmount"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Total Sales Territory Base Proforma Order Amount"
        .Description = "Total Sales Territory Base Proforma Order Amount"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = 0
      End With
      objSchema.Add(propInfoTotalSalesTerritoryBaseProformaOrderAmount)

      'add new property
      With propInfoTotalSalesTerritoryBaseCancelledOrderAmount
        .Name = "TotalSalesTerritoryBaseCancelledOrderAmount"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Total Sales Territory Base Cancelled Order Amount"
        .Description = "Total Sales Territory Base Cancelled Order Amount"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = 0
      End With
      objSchema.Add(propInfoTotalSalesTerritoryBaseCancelledOrderAmount)

      'Register the schema
      Schemas.Add(objSchema)

    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete goal item type rather than of this list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim objMethod As System.Reflection.MethodInfo
      Dim objType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal))
      ' FlattenHierarchy lets a public static PropertyDescriptors method declared on a base class
      ' of the item type be found as well.
      objMethod = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, the descriptors that TypeDescriptor reports for the
      ' type are used instead.
      If objMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
      End If
      ' The static method is invoked with no instance and no arguments. DirectCast raises an
      ' exception if it returns anything other than a PropertyDescriptorCollection.
      Return DirectCast(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

#End Region

   
  End Class

End Namespace
