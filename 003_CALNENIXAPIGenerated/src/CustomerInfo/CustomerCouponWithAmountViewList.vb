' Provides a typed, read-only list of customer coupon rows loaded from the
' CUS_COUPON_WITH_AMOUNT_VW database view, built on BusinessObjectCollection. InitializeClass sets
' the list name and namespace and resolves the concrete list and item types from their interfaces
' through App.GetAPITypeForInterface. InitializeSchema then describes every column of the view and
' registers that description in Schemas. Callers load rows with Fill(CouponId), which replaces the
' filter with one CouponId condition and runs the inherited Fill. The typed Item, Add, AddNew,
' CreateNew and Remove members wrap the base members and cast to ICustomerCouponWithAmountView,
' and PropertyDescriptors exposes the item type's properties for data binding.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports CALNENIX.API.Core


Namespace CustomerInfo

  ''' <summary>
  ''' Serializable lets the list be serialized along with its base state, and Bindable and
  ''' ListBindable mark it as a list that UI data binding may use.
  ''' </summary>
  <Serializable()> _
  <Bindable(True)> _
  <ListBindable(True)> _
  <Description("A collection of Customer Coupon With Amount View objects")> _
  Public Class CustomerCouponWithAmountViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList

    ''' <summary>
    ''' All setup is left to the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the list to an organization and organization unit, which are passed straight to the
    ''' base.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named child of a parent business object, so the name given here
    ''' survives the default-name check in InitializeClass.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the stored state is passed to the base unchanged.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when no name was supplied, so a name given through the
      ' Name/ParentObject constructor is kept.
      If Name.Length = 0 Then
        Name = "CustomerCouponWithAmountViewList"
      End If
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList)
      ' The concrete list and item types are looked up from the registered interface instead of
      ' being named directly, so the types created for this list depend on that registration.
      _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)
      _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' Shadows hides the base indexer only when the variable is typed as this class; through a
    ''' BusinessObjectCollection reference the base Item runs instead. An index outside 0 to Count -
    ''' 1 returns Nothing instead of throwing, so with 3 items both index 3 and index -1 give
    ''' Nothing.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView
      Get
        If (nIndex >= 0) And (nIndex < Items.Count) Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Filter.Reset clears any earlier conditions so that repeated calls do not pile up filters;
    ''' the list is then filled with only the rows whose CouponId matches. CouponId is the key
    ''' column of the schema (KeyPosition 1).
    ''' </summary>
    Overridable Overloads Sub Fill(CouponId As String) Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList.Fill
      Filter.Reset()
      Filter.Add("CouponId", CouponId)
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 as the position of the added item, which matches only if the base Add
    ''' appends at the end: with 2 items, Count becomes 3 and 2 is returned. This overload does not
    ''' implement the interface member.
    ''' </summary>
    Public Shadows Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView) As Integer
      MyBase.Add(Item)
      Return Count - 1
    End Function

    ''' <summary>
    ''' Casts the base result, so an item that does not implement ICustomerCouponWithAmountView
    ''' raises InvalidCastException.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)
    End Function

    ''' <summary>
    ''' Marks the object built by BaseCreateNew as new through IsNewObjectFlag before returning it
    ''' cast to the item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList.CreateNew
      Dim obj As IBusinessObject = BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)
    End Function

    Public Shadows Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView) Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the metadata that maps each item property to a view column, with captions, lengths,
    ''' ranges and read-only access. It reads _ListInterface, so InitializeClass must already have
    ''' set it, or FullName fails on Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim sch As ISchema = New Schema
      sch.Name = _ListInterface.FullName
      sch.ItemCaption = "Customer Coupon With Amount View"
      sch.TableName = "CUS_COUPON_WITH_AMOUNT_VW"

      ' The flag is assigned as the string "False", not as a Boolean.
      sch.UsePrimarySearchGroup = "False"
      ' Marks the source as a database view, not a table.
      sch.DatabaseObjectType = DatabaseObjectTypeEnum.View

      'Initialize the schema property definitions
      Dim CouponId as StringValuePropertyInfo = new StringValuePropertyInfo

      With CouponId
        .Name = "CouponId"
        .ColumnName = "COUPON_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Coupon Id"
        .Description = "Coupon Id"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 makes CouponId the first and only key column declared in this schema.
        .KeyPosition = 1
        .MaxLength = 9
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With

      sch.Add(CouponId)
      Dim CouponCode as StringValuePropertyInfo = new StringValuePropertyInfo

      With CouponCode
        .Name = "CouponCode"
        .ColumnName = "COUPON_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Coupon"
        .Description = "Coupon"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With

      sch.Add(CouponCode)
      Dim MasterCustomerId as StringValuePropertyInfo = new StringValuePropertyInfo

      With MasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The length comes from the CustomerIDLength runtime parameter, so it changes with
        ' application configuration. With left padding by "0", a length of 8 would turn 123 into
        ' 00000123.
        .MaxLength = CInt(CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.CaseSensitive
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With

      sch.Add(MasterCustomerId)
      Dim SubCustomerId as StringValuePropertyInfo = new StringValuePropertyInfo

      With SubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With

      sch.Add(SubCustomerId)
      Dim OriginalOrderNumber as StringValuePropertyInfo = new StringValuePropertyInfo

      With OriginalOrderNumber
        .Name = "OriginalOrderNumber"
        .ColumnName = "ORIGINAL_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Original Order Number"
        .Description = "Original Order Number"
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        ' Order numbers are left padded with "0" up to 10 characters and carry a PaddingPrefix of
        ' "1"; TargetOrderNumber uses the same settings.
        .PaddingPrefix = "1"
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORDER_NO"
      End With

      sch.Add(OriginalOrderNumber)
      Dim OriginalOrderLineNumber as DecimalValuePropertyInfo = new DecimalValuePropertyInfo

      With OriginalOrderLineNumber
        .Name = "OriginalOrderLineNumber"
        .ColumnName = "ORIGINAL_ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Original Order Line Number"
        .Description = "Original Order Line Number"
        .IsValueType = True
        ' These bounds allow up to 18 integer digits either side of zero; TargetOrderLineNumber
        ' uses the same range.
        .MinValue = -999999999999999999D
        .MaxValue = 999999999999999999D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With

      sch.Add(OriginalOrderLineNumber)
      Dim TargetOrderNumber as StringValuePropertyInfo = new StringValuePropertyInfo

      With TargetOrderNumber
        .Name = "TargetOrderNumber"
        .ColumnName = "TARGET_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Target Order Number"
        .Description = "Target Order Number"
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORDER_NO"
      End With

      sch.Add(TargetOrderNumber)
      Dim TargetOrderLineNumber as DecimalValuePropertyInfo = new DecimalValuePropertyInfo

      With TargetOrderLineNumber
        .Name = "TargetOrderLineNumber"
        .ColumnName = "TARGET_ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Target Order Line Number"
        .Description = "Target Order Line Number"
        .IsValueType = True
        .MinValue = -999999999999999999D
        .MaxValue = 999999999999999999D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With

      sch.Add(TargetOrderLineNumber)
      Dim StatusDate as DateValuePropertyInfo = new DateValuePropertyInfo

      With StatusDate
        .Name = "StatusDate"
        .ColumnName = "STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Status Date"
        .Description = "Status Date"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With

      sch.Add(StatusDate)
      Dim ExpirationDate as DateValuePropertyInfo = new DateValuePropertyInfo

      With ExpirationDate
        .Name = "ExpirationDate"
        .ColumnName = "EXPIRATION_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Expiration Date"
        .Description = "Expiration Date"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With

      sch.Add(ExpirationDate)
      ' The percentage is held as a string of at most 5 characters, not as a Decimal.
      Dim ValuePercent as StringValuePropertyInfo = new StringValuePropertyInfo

      With ValuePercent
        .Name = "ValuePercent"
        .ColumnName = "VALUE_PCT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Value Percent"
        .Description = "Value Percent"
        .IsValueType = True
        .MaxLength = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PERCENTAGE"
      End With

      sch.Add(ValuePercent)
      Dim ValueAmount as DecimalValuePropertyInfo = new DecimalValuePropertyInfo

      With ValueAmount
        .Name = "ValueAmount"
        .ColumnName = "VALUE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Value Amount"
        .Description = "Value Amount"
        .IsValueType = True
        ' The bounds allow 8 integer digits and 2 decimal places, from -99999999.99 to
        ' 99999999.99.
        .MinValue = -99999999.99D
        .MaxValue = 99999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With

      sch.Add(ValueAmount)
      Dim Description as StringValuePropertyInfo = new StringValuePropertyInfo

      With Description
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "Description"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With

      sch.Add(Description)
      Dim EarnedDate as DateValuePropertyInfo = new DateValuePropertyInfo

      With EarnedDate
        .Name = "EarnedDate"
        .ColumnName = "EARNED_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Earned Date"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With

      sch.Add(EarnedDate)
      Dim ConsumedDate as DateValuePropertyInfo = new DateValuePropertyInfo

      With ConsumedDate
        .Name = "ConsumedDate"
        .ColumnName = "CONSUMED_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "ConsumedDate"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With

      sch.Add(ConsumedDate)
      ' Code properties hold AppCode values; the "Type" parameter names the code type that valid
      ' values come from, here STATUS.
      Dim StatusCode as CodePropertyInfo = new CodePropertyInfo

      With StatusCode
        .Name = "StatusCode"
        .ColumnName = "STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeDataProperty
        .Type = GetType(AppCode)
        .Caption = "Status"
        .Description = "Status"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Type", "STATUS", False))
        ' Default used for a status with no value; it must be a valid code of the STATUS type.
        .DefaultValue = "A"
      End With

      sch.Add(StatusCode)
      Dim ValueRuleCode as CodePropertyInfo = new CodePropertyInfo

      With ValueRuleCode
        .Name = "ValueRuleCode"
        .ColumnName = "VALUE_RULE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeDataProperty
        .Type = GetType(AppCode)
        .Caption = "Value Rule"
        .Description = "Value Rule"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Type", "VALUE_RULE", False))
        ' Default value rule code; it must exist in the VALUE_RULE code type.
        .DefaultValue = "PERCENTAGE"
      End With

      sch.Add(ValueRuleCode)
      Dim OrderScopeRuleCode as CodePropertyInfo = new CodePropertyInfo

      With OrderScopeRuleCode
        .Name = "OrderScopeRuleCode"
        .ColumnName = "ORDER_SCOPE_RULE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeDataProperty
        .Type = GetType(AppCode)
        .Caption = "Order Scope Rule"
        .Description = "Order Scope Rule"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Type", "ORDER_SCOPE_RULE", False))
        ' Default order scope code; it must exist in the ORDER_SCOPE_RULE code type.
        .DefaultValue = "LINE"
      End With

      sch.Add(OrderScopeRuleCode)
      Dim CouponValue as StringValuePropertyInfo = new StringValuePropertyInfo

      ' Unlike every other property in this schema, CouponValue sets no ColumnName, TypeRef or
      ' MaxLength, so it names no column of the view.
      With CouponValue
        .Name = "CouponValue"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "CouponValue"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With

      sch.Add(CouponValue)

      ' Each property must be added to sch before this call, since the finished schema is what
      ' gets registered.
      Schemas.Add(sch)
    End Sub

    ''' <summary>
    ''' Resolves the registered item type and calls its public static PropertyDescriptors method.
    ''' FlattenHierarchy lets the lookup find such a method inherited from a base class. If none
    ''' exists, it falls back to TypeDescriptor.GetProperties on that type.
    ''' </summary>
    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim theType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView))
      Dim objMethod As System.Reflection.MethodInfo = theType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If objMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(theType)
      End If
      ' Invoke gets Nothing as the target because the method is static, and Nothing as arguments
      ' because it takes none; the result must be a PropertyDescriptorCollection or the cast
      ' throws.
      Return DirectCast(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
  End Class
End Namespace
