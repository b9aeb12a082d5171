' Holds the payment schedule items for a product and defines the table mapping they are loaded
' from. InitializeClass sets the collection name and resolves the list and item types from their
' interfaces. InitializeSchema then builds the PRODUCT_PAYMENT_SCHEDULE schema using the list
' interface name, so it depends on that earlier step. The keyed Fill resets the filter, adds
' ProductId and DueDate and calls the base Fill, while Item, Add, AddNew, CreateNew and Remove
' wrap base members with IProductPaymentSchedule casts.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo
  <Serializable()>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of ProductPaymentSchedule objects.")>
  Public Class ProductPaymentSchedules
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductPaymentSchedules

#Region " Class Scope Declarations "
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' InitializeClass replaces the name only when it is empty, so a name passed here is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Resolves the concrete list and item types through GetAPITypeForInterface. The _ListInterface
    ''' value set here is read again by InitializeSchema.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "ProductPaymentSchedules"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
      _ListInterface = GetType(IProductPaymentSchedules)
      _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IProductPaymentSchedule)
      _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing: with three items, indexes 0 to 2
    ''' return items, while 3 or -1 return Nothing. Shadows hides the base Item so callers get the
    ''' typed interface.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IProductPaymentSchedule Implements CALNENIX.API.ProductInfo.IProductPaymentSchedules.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IProductPaymentSchedule)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the items that match one schedule key, using both key columns from the schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal DueDate As Date) Implements IProductPaymentSchedules.Fill
      ' Reset runs before the two key values are added, so criteria from an earlier call are not
      ' carried into this one.
      Filter.Reset()
      Filter.Add("ProductId", ProductId)
      Filter.Add("DueDate", DueDate)
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's index when Add appends at the
    ''' end; for example, adding to a list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IProductPaymentSchedule) As Integer Implements IProductPaymentSchedules.Add
      MyBase.Add(Item)
      Return Count - 1
    End Function

    Public Overloads Function AddNew() As IProductPaymentSchedule Implements IProductPaymentSchedules.AddNew
      Return CType(MyBase.AddNew(), IProductPaymentSchedule)
    End Function

    ''' <summary>
    ''' Takes an object from BaseCreateNew and sets IsNewObjectFlag before returning it; unlike
    ''' AddNew, nothing in this method adds it to the list.
    ''' </summary>
    Public Overloads Function CreateNew() As IProductPaymentSchedule Implements IProductPaymentSchedules.CreateNew
      Dim bo As IBusinessObject = MyBase.BaseCreateNew
      bo.IsNewObjectFlag = True
      Return CType(bo, IProductPaymentSchedule)
    End Function

    Public Overloads Sub Remove(ByVal Item As IProductPaymentSchedule) Implements IProductPaymentSchedules.Remove
      MyBase.Remove(Item)
    End Sub

#Region " Schema Definition "
    ''' <summary>
    ''' Builds one schema describing the table and each column mapping, then registers it with
    ''' Schemas.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeSchema()
      Dim schema As ISchema

      schema = New CALNENIX.API.Core.Schema

      ' Relies on InitializeClass having set _ListInterface; if it were still Nothing, reading
      ' FullName would throw.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Product Payment Schedule"
      schema.TableName = "PRODUCT_PAYMENT_SCHEDULE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' ProductId is key part 1: it is required, read-only on update and limited to 0 through
      ' 999999999999.
      Dim productIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With productIdInfo
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = CType(999999999999, Global.System.Int64)
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(productIdInfo)

      ' DueDate is key part 2 and is likewise required and read-only on update, so neither key
      ' column can be changed on update.
      Dim dueDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With dueDateInfo
        .Name = "DueDate"
        .ColumnName = "DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Due Date"
        .Description = "This value property displays the payment due date."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "datetime"
      End With
      schema.Add(dueDateInfo)

      ' PercentageDue is required and limited to 0 through 999.999; unlike the key columns, it is
      ' not marked read-only on update.
      Dim percentageDueInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
      With percentageDueInfo
        .Name = "PercentageDue"
        .ColumnName = "PERCENTAGE_DUE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Percent Due"
        .Description = "This value property displays the percentage that is due."
        .IsValueType = True
        .IsRequired = True
        .MinValue = CType(0, Global.System.Decimal)
        .MaxValue = CType(999.999D, Global.System.Decimal)
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "PERCENTAGE"
      End With
      schema.Add(percentageDueInfo)

      ' AddedBy is required, holds at most 20 characters and is uppercased; ChangedBy below has
      ' the same length and case rules but is not required.
      Dim addedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CType(20, Global.System.Int64)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "USER_ID"
      End With
      schema.Add(addedByInfo)

      ' The date columns and ConcurrencyId set no IsRequired, unlike AddedBy.
      Dim addedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "datetime"
      End With
      schema.Add(addedOnInfo)

      Dim changedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With changedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = CType(20, Global.System.Int64)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "USER_ID"
      End With
      schema.Add(changedByInfo)

      Dim changedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "datetime"
      End With
      schema.Add(changedOnInfo)

      ' ConcurrencyId accepts 0 through 999999999999 and maps to CONCURRENCY_ID.
      Dim concurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = CType(0, Global.System.Int64)
        .MaxValue = CType(999999999999, Global.System.Int64)
        .AccessModifier = AccessModifiers.Intrinsic
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(concurrencyIdInfo)

      ' Registering the schema comes last, after all eight column definitions have been added.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Looks for a public static PropertyDescriptors method on the concrete item type, using
    ''' FlattenHierarchy so a method declared on a base class is also found, and invokes it with no
    ''' target and no arguments.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim t As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductPaymentSchedule))
      Dim method As System.Reflection.MethodInfo
      method = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      ' If no such method exists, TypeDescriptor.GetProperties returns all of the type's
      ' properties, without the bindable filter or the fixed order.
      If method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class

End Namespace
