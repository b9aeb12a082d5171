' Defines a read-only typed list and item pair for planned-giving household member rows, both
' built on the framework's business object base classes. The list sets its own name and interface
' types, then registers a schema that maps fourteen properties to columns of
' FND_PLANNED_GIVING_HH_MEMBER_VW. It loads rows through a filter on the three key properties.
' Each item reads its values by property name through the inherited Getter, so those names must
' match the schema entries exactly. Concrete types come from interfaces through
' App.GetAPITypeForInterface. Both classes expose a shared PropertyDescriptors method that fixes
' the order of bindable properties for data binding.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' A collection of Fund Raising Planned Giving Household Member View objects
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  <Serializable(), Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of Fund Raising Planned Giving Household Member View objects")>
    Public Class FundRaisingPlannedGivingHouseholdMemberViewList
      Inherits BusinessObjectCollection
      Implements IFundRaisingPlannedGivingHouseholdMemberViewList

#Region " Public Constructors "

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Creates a new FundRaisingPlannedGivingHouseholdMemberView list
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Public Sub New()
      MyBase.new()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Creates a collection with the specified scope
    ''' </summary>
    ''' <param name="OrgId">Organization Id</param>
    ''' <param name="OrgUnitId">Organization Unit Id</param>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Forwards the organization and unit scope to the base collection; this class keeps no
      ' fields of its own to set.
      MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Creates a work area level business object collection
    ''' </summary>
    ''' <param name="Name">Name of the collection</param>
    ''' <param name="ParentObject">Parent business object</param>
    ''' <remarks>
    ''' If this constructor is called from a concrete derived class, you should cast the
    ''' result to an instance of that class.
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' A non-empty Name given here is kept, because InitializeClass assigns the default name only
      ' when Name is empty.
      MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; this class declares
    ''' no fields, so it only forwards info and context to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region 'Public Constructors 

#Region " Base Class Overrides "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Initialize the name, namespace and types of the collection
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when none was given, so a name passed to the (Name,
      ' ParentObject) constructor survives. Name.Length is read directly, so Name has to be
      ' non-Nothing at this point.
      If Name.Length = 0 Then Name = "FundRaisingPlannedGivingHouseholdMemberViewList"
      CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
      ' Each interface field is set before the lookup that uses it. The list and item types then
      ' come from the application's interface mapping rather than being fixed to the classes in
      ' this file. InitializeSchema names its schema from _ListInterface, so this assignment has
      ' to happen before that method runs.
      _ListInterface = GetType(IFundRaisingPlannedGivingHouseholdMemberViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IFundRaisingPlannedGivingHouseholdMemberView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region 'Base Class Overrides 

#Region " Typed Collection Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get a FundRaisingPlannedGivingHouseholdMemberView item from the list
    ''' </summary>
    ''' <param name="nIndex">List index of desired FundRaisingPlannedGivingHouseholdMemberView</param>
    ''' <value>FundRaisingPlannedGivingHouseholdMemberView object</value>
    ''' <returns>FundRaisingPlannedGivingHouseholdMemberView object</returns>
    ''' --------------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingPlannedGivingHouseholdMemberView Implements IFundRaisingPlannedGivingHouseholdMemberViewList.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 return items, while -1 or 3 return Nothing. And evaluates both comparisons, which has
        ' no side effect here.
        If nIndex >= 0 And nIndex < Items.Count Then Return CType(Items(nIndex), IFundRaisingPlannedGivingHouseholdMemberView)
        Return Nothing
      End Get
    End Property

    ''' -------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve FundRaisingPlannedGivingHouseholdMemberView objects into this list using the specified search arguments
    ''' </summary>
    ''' <param name="OrganizationId">Organization Id</param>
    ''' <param name="OrganizationUnitId">Organization Unit Id</param>
    ''' <param name="PlanId">Plan Id</param>
    ''' ----------------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal PlanId As String) Implements IFundRaisingPlannedGivingHouseholdMemberViewList.Fill
      ' Reset clears criteria left from any earlier Fill, so only the three entries added next
      ' remain.
      Filter.Reset()
      ' The filter uses schema property names, not column names. These three match the properties
      ' given KeyPosition 1 to 3 in InitializeSchema.
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("PlanId", PlanId)
      ' Called last so the filter is complete when the inherited parameterless Fill is reached.
      Fill()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Add an existing FundRaisingPlannedGivingHouseholdMemberView business object to the collection
    ''' </summary>
    ''' <param name="Item">FundRaisingPlannedGivingHouseholdMemberView Item to add to the collection</param>
    ''' <returns>Index of newly added item</returns>
    ''' --------------------------------------------------------------------------------
    Public Function Add(ByVal Item As IFundRaisingPlannedGivingHouseholdMemberView) As Integer Implements IFundRaisingPlannedGivingHouseholdMemberViewList.Add
      ' The cast to IBusinessObject routes the call to the base collection's Add.
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports the last position as the new index: if the list held four items, it now holds five
      ' and 4 is returned.
      Return Me.Count - 1
    End Function

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Create a new FundRaisingPlannedGivingHouseholdMemberView business object and add to list.
    ''' </summary>
    ''' <returns>New FundRaisingPlannedGivingHouseholdMemberView business object</returns>
    ''' --------------------------------------------------------------------------------
    Public Shadows Function AddNew() As IFundRaisingPlannedGivingHouseholdMemberView Implements IFundRaisingPlannedGivingHouseholdMemberViewList.AddNew
      ' Shadows hides the base AddNew so callers get the typed interface. The base result is cast
      ' with CType, so an object that does not implement the item interface would raise
      ' InvalidCastException.
      Return CType(MyBase.AddNew, IFundRaisingPlannedGivingHouseholdMemberView)
    End Function

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Create a new FundRaisingPlannedGivingHouseholdMemberView business object.
    ''' </summary>
    ''' <returns>New FundRaisingPlannedGivingHouseholdMemberView business object</returns>
    ''' <remarks>New object is marked "new row" before it is returned,
    ''' but it is not added to the collection.</remarks>
    ''' --------------------------------------------------------------------------------
    Public Function CreateNew() As IFundRaisingPlannedGivingHouseholdMemberView Implements IFundRaisingPlannedGivingHouseholdMemberViewList.CreateNew
      ' BaseCreateNew builds the object. IsNewObjectFlag is set before the cast, so the caller
      ' receives an object already marked as a new row.
      Dim c As IBusinessObject = MyBase.BaseCreateNew()
      c.IsNewObjectFlag = True
      Return CType(c, IFundRaisingPlannedGivingHouseholdMemberView)
    End Function

    ''' --------------------------------------------------------------------------------
    ''' -<summary>
    ''' Remove the specified FundRaisingPlannedGivingHouseholdMemberView business object from the list
    ''' </summary>
    ''' <param name="Item">FundRaisingPlannedGivingHouseholdMemberView business object to remove</param>
    ''' ----------------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As IFundRaisingPlannedGivingHouseholdMemberView) Implements IFundRaisingPlannedGivingHouseholdMemberViewList.Remove
      ' Typed wrapper that casts to IBusinessObject and forwards to the base Remove.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region 'Typed Collection Methods 

#Region " Schema Initialization "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Add Fund Raising Planned Giving Household Member View list-level schema information to the schema
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()
      Dim schemaInfo As ISchema
      Dim piInfo As IPropertyInfo

      ' A fresh Schema is built on each call and becomes visible only when Schemas.Add runs at the
      ' end.
      schemaInfo = New Schema

      With schemaInfo
        ' The schema is named after the list interface's full name, which depends on
        ' InitializeClass having already set _ListInterface.
        .Name = _ListInterface.FullName
        .ItemCaption = "Fund Raising Planned Giving Household Member View"
        .TableName = "FND_PLANNED_GIVING_HH_MEMBER_VW"
        ' CBool of the string "False" yields False, so the primary search group is not used.
        .UsePrimarySearchGroup = CBool("False")

        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Initialize property information objects for each exposed property
        piInfo = New LongValuePropertyInfo
        With CType(piInfo, ValuePropertyInfo)
          .Name = "CustomerHouseholdMemberId"
          .ColumnName = "CUS_HH_MEMBER_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Customer Household Member Id"
          .Description = "Customer Household Member Id"
          .IsValueType = True
          .IsRequired = True
          ' The range 0 to 999999999999 allows up to twelve digits, which is why the type is Long:
          ' Integer stops at 2147483647.
          CType(piInfo, LongValuePropertyInfo).MinValue = 0
          CType(piInfo, LongValuePropertyInfo).MaxValue = 999999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "CustomerHouseholdId"
          .ColumnName = "CUS_HOUSEHOLD_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Customer Household Id"
          .Description = "Customer Household Id"
          .IsValueType = True
          .IsRequired = True
          ' The maximum length comes from the runtime CustomerIDLength parameter converted with
          ' CInt, so it follows configuration rather than a constant. MasterCustomerId below
          ' repeats the same limit, upper-casing and left padding with "0".
          CType(piInfo, StringValuePropertyInfo).MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
          CType(piInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          CType(piInfo, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.LeftPadding
          CType(piInfo, StringValuePropertyInfo).PaddingCharacter = "0"c
          CType(piInfo, StringValuePropertyInfo).PaddingPrefix = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "LastFirstName"
          .ColumnName = "LAST_FIRST_NAME"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          ' The caption "Donor" differs from the property name. No IsRequired is set, unlike the
          ' identifier properties around it.
          .Caption = "Donor"
          .Description = "Last First Name"
          .IsValueType = True
          CType(piInfo, StringValuePropertyInfo).MaxLength = 80
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "FULL_NAME"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Organization Id"
          .Description = "Organization Id"
          .IsValueType = True
          .IsRequired = True
          ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and PlanId form the key.
          ' These are the same three properties the three-argument Fill filters on.
          .KeyPosition = 1
          CType(piInfo, StringValuePropertyInfo).MaxLength = 8
          CType(piInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "ORG"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Organization Unit Id"
          .Description = "Organization Unit Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 2
          CType(piInfo, StringValuePropertyInfo).MaxLength = 8
          CType(piInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "ORG"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "PlanId"
          .ColumnName = "PLAN_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Plan Id"
          .Description = "Plan Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 3
          ' PlanId allows 24 characters and sets no capitalization rule, unlike the 8-character,
          ' upper-cased organization fields.
          CType(piInfo, StringValuePropertyInfo).MaxLength = 24
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "varchar"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Master Customer Id"
          .Description = "Master Customer Id"
          .IsValueType = True
          .IsRequired = True
          CType(piInfo, StringValuePropertyInfo).MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
          CType(piInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          CType(piInfo, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.LeftPadding
          CType(piInfo, StringValuePropertyInfo).PaddingCharacter = "0"c
          CType(piInfo, StringValuePropertyInfo).PaddingPrefix = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(piInfo)

        piInfo = New IntegerValuePropertyInfo
        With CType(piInfo, ValuePropertyInfo)
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Sub Customer Id"
          .Description = "Sub Customer Id"
          .IsValueType = True
          .IsRequired = True
          CType(piInfo, IntegerValuePropertyInfo).MinValue = 0
          ' Range 0 to 999 keeps the sub customer id within three digits.
          CType(piInfo, IntegerValuePropertyInfo).MaxValue = 999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(piInfo)

        piInfo = New DecimalValuePropertyInfo
        With CType(piInfo, ValuePropertyInfo)
          .Name = "PrincipalAmount"
          .ColumnName = "PRINCIPAL_AMOUNT"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Principal Amount"
          .Description = "Principal Amount"
          .IsValueType = True
          ' Default 0 with no IsRequired. This makes the amount the only value in this schema that
          ' states a default.
          CType(piInfo, DecimalValuePropertyInfo).DefaultValue = 0
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "AMOUNT"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo
        With CType(piInfo, ValuePropertyInfo)
          .Name = "StaffAssigned"
          .ColumnName = "STAFF_ASSIGNED"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Staff Assigned"
          .Description = "Staff Assigned"
          .IsValueType = True
          CType(piInfo, StringValuePropertyInfo).MaxLength = 80
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "FULL_NAME"
        End With
        .Add(piInfo)

        piInfo = New StringValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "AddedBy"
          ' The property names AddedBy and AddedOn differ from their columns ADDOPER and ADDDATE.
          ' Filters and Getter calls use the property names.
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          CType(piInfo, StringValuePropertyInfo).MaxLength = 20
          CType(piInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "USER_ID"
        End With
        .Add(piInfo)

        piInfo = New DateValuePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.GeneralProperty
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "datetime"
        End With
        .Add(piInfo)

        ' Code properties are reference-typed AppCode values. The Type and Subsystem parameters
        ' select the code list, here PLAN_TYPE under subsystem FND.
        piInfo = New CodePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "PlanTypeCode"
          .ColumnName = "PLAN_TYPE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.ReferenceType
          .Type = GetType(AppCode)
          .Caption = "Plan Type"
          .Description = "Plan Type"
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          CType(piInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "PLAN_TYPE", False))
          CType(piInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        .Add(piInfo)

        piInfo = New CodePropertyInfo()
        With CType(piInfo, ValuePropertyInfo)
          .Name = "PlanStatusCode"
          .ColumnName = "PLAN_STATUS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.ReferenceType
          .Type = GetType(AppCode)
          .Caption = "Plan Status"
          .Description = "Plan Status"
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
          ' Same FND subsystem, with PLAN_STATUS selecting the status code list.
          CType(piInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "PLAN_STATUS", False))
          CType(piInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        .Add(piInfo)
      End With
      ' Registered only after all fourteen entries have been added, so the schema is complete when
      ' it is placed in Schemas.
      Schemas.Add(schemaInfo)
    End Sub

#End Region 'Schema Initialization 

#Region " Public Shared Methods "

    ''' <summary>
    ''' Lets binding code get item property descriptors from the list type without an instance. It
    ''' resolves the mapped item type and prefers that type's own shared PropertyDescriptors. In
    ''' this file, that method returns a fixed, sorted, Bindable-filtered set.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim targetType As Type
      Dim methodInfo As System.Reflection.MethodInfo

      targetType = App.GetAPITypeForInterface(GetType(IFundRaisingPlannedGivingHouseholdMemberView))
      ' FlattenHierarchy lets a public shared PropertyDescriptors inherited by the mapped type
      ' count as found.
      methodInfo = targetType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or _
                                                          Reflection.BindingFlags.Static Or _
                                                          Reflection.BindingFlags.FlattenHierarchy)
      If methodInfo Is Nothing Then
        ' Fallback when the mapped type has no such method. TypeDescriptor returns all of its
        ' properties, with no Bindable filter and no fixed order from this code.
        Return TypeDescriptor.GetProperties(targetType)
      End If

      ' Invoked with no target and no arguments because the method found is shared and takes no
      ' parameters.
      Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function


#End Region 'Public Shared Methods 
  End Class

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Fund Raising Planned Giving Household Member View
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  <Serializable, ComponentModel.Description("Fund Raising Planned Giving Household Member View")>
    Public Class FundRaisingPlannedGivingHouseholdMemberView
    Inherits BusinessObject
    Implements IFundRaisingPlannedGivingHouseholdMemberView

#Region " Public Constructors "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new Fund Raising Planned Giving Household Member View
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Public Sub New()
      MyBase.New()
    End Sub


    ''' -----------------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new instance of the class without loading the data.
    ''' <remarks>
    ''' This would be useful if you always wanted to set the key fields
    ''' before attempting to load the object.
    ''' </remarks>
    ''' </summary>
    ''' -----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Forwards to the (Container, Row) base constructor with Nothing as the row.
      MyBase.new(Container, Nothing)
    End Sub

    ''' -----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor for derived classes to initialize the object with a DataRow.
    ''' </summary>
    ''' <param name="Row">DataRow to contain the newly created object</param>
    ''' <remarks>
    ''' This would be useful if you already had a DataRow and you did
    ''' not want to hit the database.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item from a supplied schema rather than through a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; no fields are declared here, so info and context go straight to
    ''' the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Base class overrides "

    ''' <summary>
    ''' Fund Raising Planned Giving Household Member View type
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        ' Names the list class as this item's container type. The property names read below are
        ' the ones that list registers in its schema.
        Return GetType(FundRaisingPlannedGivingHouseholdMemberViewList)
      End Get
    End Property

#End Region

#Region " Interface Implementation "

    ''' Customer Household Member Id
    <Bindable(True), ComponentModel.Description("Customer Household Member Id")>
    Public Overridable ReadOnly Property CustomerHouseholdMemberId As Long Implements IFundRaisingPlannedGivingHouseholdMemberView.CustomerHouseholdMemberId
      Get
        ' Getter looks values up by property name, and each string in these getters must match a
        ' Name set in the list's InitializeSchema. CType then converts the returned Object;
        ' Nothing would convert to 0 for this Long.
        Return CType(Getter("CustomerHouseholdMemberId"), Long)
      End Get
    End Property

    ''' Customer Household Id
    <Bindable(True), ComponentModel.Description("Customer Household Id")>
    Public Overridable ReadOnly Property CustomerHouseholdId As String Implements IFundRaisingPlannedGivingHouseholdMemberView.CustomerHouseholdId
      Get
        ' CType to String passes Nothing through unchanged, so a missing value comes back as
        ' Nothing rather than an empty string.
        Return CType(Getter("CustomerHouseholdId"), String)
      End Get
    End Property

    ''' Donor
    <Bindable(True), ComponentModel.Description("Last First Name")>
    Public Overridable ReadOnly Property LastFirstName As String Implements IFundRaisingPlannedGivingHouseholdMemberView.LastFirstName
      Get
        Return CType(Getter("LastFirstName"), String)
      End Get
    End Property

    ''' Organization Id
    <Bindable(True), ComponentModel.Description("Organization Id")>
    Public Overridable ReadOnly Property OrganizationId As String Implements IFundRaisingPlannedGivingHouseholdMemberView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

    ''' Organization Unit Id
    <Bindable(True), ComponentModel.Description("Organization Unit Id")>
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements IFundRaisingPlannedGivingHouseholdMemberView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

    ''' Plan Id
    <Bindable(True), ComponentModel.Description("Plan Id")>
    Public Overridable ReadOnly Property PlanId As String Implements IFundRaisingPlannedGivingHouseholdMemberView.PlanId
      Get
        Return CType(Getter("PlanId"), String)
      End Get
    End Property

    ''' Master Customer Id
    <Bindable(True), ComponentModel.Description("Master Customer Id")>
    Public Overridable ReadOnly Property MasterCustomerId As String Implements IFundRaisingPlannedGivingHouseholdMemberView.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
    End Property

    ''' Sub Customer Id
    <Bindable(True), ComponentModel.Description("Sub Customer Id")>
    Public Overridable ReadOnly Property SubCustomerId As Integer Implements IFundRaisingPlannedGivingHouseholdMemberView.SubCustomerId
      Get
        ' Nothing would convert to 0 here, which lies inside the schema's 0 to 999 range.
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
    End Property

    ''' Plan Type
    <Bindable(True), ComponentModel.Description("Plan Type")>
    Public Overridable ReadOnly Property PlanTypeCode As ICode Implements IFundRaisingPlannedGivingHouseholdMemberView.PlanTypeCode
      Get
        ' Returns the code object. PlanTypeCodeString reads the same property name with Getter's
        ' second argument set to True.
        Return CType(Getter("PlanTypeCode"), ICode)
      End Get
    End Property

    ''' Plan Type (String expression)
    Public ReadOnly Property PlanTypeCodeString As String
      Get
        ' Not Overridable, not part of the interface and without a Bindable attribute. It is also
        ' left out of the names list in PropertyDescriptors. It passes True to Getter to get a
        ' string result for the same code.
        Return CType(Getter("PlanTypeCode", True), String)
      End Get
    End Property

    ''' Principal Amount
    <Bindable(True), ComponentModel.Description("Principal Amount")>
    Public Overridable ReadOnly Property PrincipalAmount As Decimal Implements IFundRaisingPlannedGivingHouseholdMemberView.PrincipalAmount
      Get
        ' A Nothing result would convert to 0, the same value the schema gives as the default.
        Return CType(Getter("PrincipalAmount"), Decimal)
      End Get
    End Property

    ''' Plan Status
    <Bindable(True), ComponentModel.Description("Plan Status")>
    Public Overridable ReadOnly Property PlanStatusCode As ICode Implements IFundRaisingPlannedGivingHouseholdMemberView.PlanStatusCode
      Get
        Return CType(Getter("PlanStatusCode"), ICode)
      End Get
    End Property

    ''' Plan Status (String expression)
    Public ReadOnly Property PlanStatusCodeString As String
      Get
        ' Same pattern as PlanTypeCodeString, reading PlanStatusCode with True as Getter's second
        ' argument.
        Return CType(Getter("PlanStatusCode", True), String)
      End Get
    End Property

    ''' Staff Assigned
    <Bindable(True), ComponentModel.Description("Staff Assigned")>
    Public Overridable ReadOnly Property StaffAssigned As String Implements IFundRaisingPlannedGivingHouseholdMemberView.StaffAssigned
      Get
        Return CType(Getter("StaffAssigned"), String)
      End Get
    End Property

    ''' Added By
    <Bindable(True), ComponentModel.Description("Added By")>
    Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingPlannedGivingHouseholdMemberView.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' Added On
    <Bindable(True), ComponentModel.Description("Added On")>
    Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingPlannedGivingHouseholdMemberView.AddedOn
      Get
        ' CType of Nothing to Date would give the default Date value rather than raise an error.
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Dim members(13) declares an upper bound of 13, so the array has fourteen slots, indexes 0
      ' to 13, one per interface property.
      Dim members(13) As String
      Dim attrs(0) As System.Attribute
      members(0) = "CustomerHouseholdMemberId"
      members(1) = "CustomerHouseholdId"
      members(2) = "LastFirstName"
      members(3) = "OrganizationId"
      members(4) = "OrganizationUnitId"
      members(5) = "PlanId"
      members(6) = "MasterCustomerId"
      members(7) = "SubCustomerId"
      ' PlanTypeCode comes before PrincipalAmount here, unlike the schema, where PrincipalAmount
      ' is defined before the two code properties. Bound columns follow this list, not the schema
      ' order.
      members(8) = "PlanTypeCode"
      members(9) = "PrincipalAmount"
      members(10) = "PlanStatusCode"
      members(11) = "StaffAssigned"
      members(12) = "AddedBy"
      members(13) = "AddedOn"
      ' The one attribute passed is Bindable(True). The two ...String properties carry no Bindable
      ' attribute and are not named in members.
      attrs(0) = New BindableAttribute(True)
      ' PropertyDescriptorCollection.Sort with a names array puts the named properties first in
      ' the given order, and any others after them alphabetically.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingPlannedGivingHouseholdMemberView)), attrs).Sort(members)
    End Function
#End Region

  End Class

End Namespace
