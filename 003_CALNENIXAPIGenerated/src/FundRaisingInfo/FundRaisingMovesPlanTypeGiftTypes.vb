' Holds a list of moves plan type gift type records and describes how they map to the
' FND_MOVES_PLAN_TYPE_GIFT_TYPE table. InitializeClass sets the list and item interfaces and their
' concrete types. InitializeSchema builds the column map, and its four key columns are the same
' four values that the Fill overload filters on before it calls the inherited Fill. Item, Add,
' AddNew, CreateNew and Remove wrap the base collection members using the item interface type.
' Option Strict Off lets CreateNew and PropertyDescriptors return base-typed or Object results as
' the narrower declared types, which are converted at run time.
Option Strict Off

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  <Serializable()> <Description("A collection of Fund Raising Moves Plan Type Gift Type objects")> _
  <ListBindable(True), Bindable(True)> _
  Public Class FundRaisingMovesPlanTypeGiftTypes
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftTypes

    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept, and only an empty name is replaced by the class name.
      If Name.Length = 0 Then
        Name = "FundRaisingMovesPlanTypeGiftTypes"
      End If
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
      _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftTypes)
      ' The concrete types are found from the interfaces through App.GetAPITypeForInterface rather
      ' than fixed to these classes.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType Implements IFundRaisingMovesPlanTypeGiftTypes.Item
      Get
        ' An index out of range returns Nothing instead of throwing. For example, with three
        ' items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < MyBase.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal MovesPlanType As System.String, ByVal ProductTypeCode As System.String) Implements IFundRaisingMovesPlanTypeGiftTypes.Fill
      ' Clearing the filter first stops conditions from an earlier Fill from narrowing this one,
      ' and the four values added next match the four key columns of the schema.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("MovesPlanType", MovesPlanType)
      Filter.Add("ProductTypeCode", ProductTypeCode)
      ' The parameterless Fill from the base class then runs with the filter just built.
      Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType) As Integer
      MyBase.Add(Item) 'Implemented by CALNENIX.API.Core.BusinessObjectCollection.Add

      ' Returns the index of the new item, assuming it was added at the end. For example, with two
      ' items before the call, Count is 3 afterwards and 2 is returned.
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType Implements IFundRaisingMovesPlanTypeGiftTypes.AddNew
      Return DirectCast(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType)
    End Function

    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType Implements IFundRaisingMovesPlanTypeGiftTypes.CreateNew
      ' The object comes from BaseCreateNew and is marked as new. Under Option Strict Off, the
      ' IBusinessObject is converted to the item interface on return, and this fails with
      ' InvalidCastException if the object does not implement that interface.
      Dim objNew As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
      objNew.IsNewObjectFlag = True
      Return objNew
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType) Implements IFundRaisingMovesPlanTypeGiftTypes.Remove
      MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
      ' Each property info below maps an API property name to a column. KeyPosition 1 to 4 marks
      ' ORG_ID, ORG_UNIT_ID, MOVES_PLAN_TYPE and PRODUCT_TYPE_CODE as the composite key, and all
      ' nine entries are marked ReadOnly.
      Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Fund Raising Moves Plan Type Gift Type"
      schema.TableName = "FND_MOVES_PLAN_TYPE_GIFT_TYPE"
      schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      Dim OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8
        ' Organization ids are limited to 8 characters and marked for uppercase, while
        ' MovesPlanType below allows 24 characters and has no capitalization rule.
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "ORG"
      End With
      schema.Add(OrganizationId)

      Dim OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "ORG"
      End With
      schema.Add(OrganizationUnitId)

      Dim MovesPlanType As New CALNENIX.API.Core.StringValuePropertyInfo()
      With MovesPlanType
        .Name = "MovesPlanType"
        .ColumnName = "MOVES_PLAN_TYPE"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Moves Plan Type"
        .Description = "Moves Plan Type"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 24
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.Add(MovesPlanType)

      Dim AddedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "USER_ID"
      End With
      schema.Add(AddedBy)

      Dim AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Date.Today is evaluated once, when this schema is built, so the default stays that day's
        ' date for as long as the schema object is used. The .Date call adds nothing, since Today
        ' already has no time part.
        .DefaultValue = Date.Today().Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      schema.Add(AddedOn)

      Dim ChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "Changed By"
        ' Unlike AddedBy and AddedOn, neither ChangedBy nor ChangedOn is marked required.
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "USER_ID"
      End With
      schema.Add(ChangedBy)

      Dim ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      schema.Add(ChangedOn)

      Dim ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo()
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' Allows any value of up to 12 digits on either side of zero, from -999,999,999,999 to
        ' 999,999,999,999, which is well inside the Int64 range.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(ConcurrencyId)

      ' This is the only object-typed entry. It is an AppCode limited by a Type code parameter of
      ' PRODUCT_TYPE, and its KeyPosition of 4 completes the key.
      Dim ProductTypeCode As New CALNENIX.API.Core.CodePropertyInfo()
      With ProductTypeCode
        .Name = "ProductTypeCode"
        .ColumnName = "PRODUCT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Object
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Product Type"
        .Description = "Product Type"
        .KeyPosition = 4
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_TYPE", False))
      End With
      schema.Add(ProductTypeCode)

      ' The finished schema is added to the inherited Schemas list only after every property has
      ' been added to it.
      Schemas.Add(schema)
    End Sub

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim PropertyDescriptorsMethod As Reflection.MethodInfo
      Dim TargetType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType))
      ' Combining FlattenHierarchy with Static and Public also finds a public shared
      ' PropertyDescriptors method inherited from a base class of the item type.
      PropertyDescriptorsMethod = TargetType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)

      If PropertyDescriptorsMethod IsNot Nothing Then
        ' Invoke gets no target and no arguments because the method is shared and takes no
        ' parameters. Its Object result is narrowed to PropertyDescriptorCollection under Option
        ' Strict Off.
        PropertyDescriptors = PropertyDescriptorsMethod.Invoke(Nothing, Nothing)
      Else
        ' Without such a method, every property of the item type is returned in TypeDescriptor's
        ' own order and without a Bindable filter.
        PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(TargetType)
      End If
    End Function
  End Class

End Namespace
