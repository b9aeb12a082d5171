' Holds a typed, bindable list of order detail commission detail business objects on top of
' BusinessObjectCollection, and describes the ORDER_DETAIL_COMMISSION_DETAIL table behind them.
' InitializeClass names the collection and resolves the list and item interfaces to concrete API
' types through Global.App. InitializeSchema then reads those resolved interfaces to build the
' column schema. The typed members Item, Add, AddNew, CreateNew and Remove cast between
' IBusinessObject and IOrderDetailCommissionDetail and leave storage to the base class. Fill(Long)
' narrows the shared Filter to one key before loading, and the shared PropertyDescriptors resolves
' the item type by reflection to describe its bindable properties.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
''' <summary>
''' ListBindable and Bindable mark the collection as usable as a data-binding source. Serializable
''' works with the SerializationInfo constructor below so the collection can pass through .NET
''' serialization.
''' </summary>
<Serializable, ListBindable(True), ComponentModel.Bindable(True), Description("A collection of Order Detail Commission Detail objects")> _
Public Class OrderDetailCommissionDetails
Inherits BusinessObjectCollection
Implements IOrderDetailCommissionDetails
   ''' <summary>
   ''' None of the four constructors set any state of their own. Each one forwards its arguments
   ''' unchanged to the matching base constructor.
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub
   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub
   ''' <summary>
   ''' Name and ParentObject go to the base class. InitializeClass keeps a non-empty Name given here
   ''' and only falls back to the default when Name is empty.
   ''' </summary>
   Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub
   ''' <summary>
   ''' This is the signature .NET serialization formatters use to rebuild an object from
   ''' SerializationInfo. Rebuilding is left entirely to the base class.
   ''' </summary>
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub
   Protected Overrides Sub InitializeClass()
      ' The default name applies only when the name is empty, so a name passed through the
      ' Name/ParentObject constructor is not overwritten.
      If (Me.Name.Length = 0) Then
         Me.Name = "OrderDetailCommissionDetails"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
      Me._ListInterface = GetType(IOrderDetailCommissionDetails)
      ' The concrete list type comes from the application's interface-to-type mapping rather than
      ' being fixed in this class. The same lookup is made for the item type on the next lines.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IOrderDetailCommissionDetail)
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
   End Sub
   Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetailCommissionDetail Implements IOrderDetailCommissionDetails.Item
      Get
         ' The index must fall within 0 to Count - 1. With three items, indexes 0, 1 and 2 return
         ' an item, while -1 or 3 return Nothing instead of throwing, so callers must check for
         ' Nothing.
         If (nIndex >= 0 And nIndex < Me.Items.Count) Then
            Return CType(MyBase.Item(nIndex), IOrderDetailCommissionDetail)
         End If
         Return Nothing
      End Get
   End Property
   ''' <summary>
   ''' Reset clears any earlier criteria so the load is narrowed only by this key. CStr turns the
   ''' Long into text, so 42 becomes "42". The parameterless Fill then loads using that filter.
   ''' </summary>
   Public Overridable Overloads Sub Fill(ByVal OrderDetailCommissionDetailId As Long)
      Me.Filter.Reset()
      Me.Filter.Add("OrderDetailCommissionDetailId", CStr(OrderDetailCommissionDetailId))
      Me.Fill()
   End Sub
   ''' <summary>
   ''' The returned value is Count - 1, read after the base Add. If the base Add raised Count from 2
   ''' to 3, the method returns 2.
   ''' </summary>
   Public Function Add(ByVal Item As IOrderDetailCommissionDetail) As Integer Implements IOrderDetailCommissionDetails.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return MyBase.Count - 1
   End Function
   ''' <summary>
   ''' The item is created by the base AddNew and only cast here to the typed interface.
   ''' </summary>
   Public Function AddNew() As IOrderDetailCommissionDetail Implements IOrderDetailCommissionDetails.AddNew
      Return CType(MyBase.AddNew, IOrderDetailCommissionDetail)
   End Function
   ''' <summary>
   ''' BaseCreateNew makes the object, and IsNewObjectFlag is set to True before it is returned.
   ''' This method makes no Add call, so the caller decides whether the object joins the list.
   ''' </summary>
   Public Function CreateNew() As IOrderDetailCommissionDetail Implements IOrderDetailCommissionDetails.CreateNew
      Dim Item As IBusinessObject = MyBase.BaseCreateNew
      Item.IsNewObjectFlag = True
      Return CType(Item, IOrderDetailCommissionDetail)
   End Function
   ''' <summary>
   ''' The item is cast to IBusinessObject so the base Remove overload is chosen.
   ''' </summary>
   Public Overloads Sub Remove(ByVal Item As IOrderDetailCommissionDetail) Implements IOrderDetailCommissionDetails.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
   End Sub
   ''' <summary>
   ''' One Schema is built for the table and registered in Schemas only after every property has
   ''' been added. Each property maps a .NET property Name to a table ColumnName, and sets its type,
   ''' required and read-only rules and value ranges.
   ''' </summary>
   Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema = New Schema
      ' Schema.Name reads _ListInterface, which InitializeClass sets, so this method depends on
      ' InitializeClass having run first.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Order Detail Commission Detail"
      Schema.TableName = "ORDER_DETAIL_COMMISSION_DETAIL"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' This is the only property with a KeyPosition, which makes it the single key column. It is
      ' auto-numbered, required, read-only on update, and limited to 0 to 999999999999.
      Dim LONG__ORDER_DETAIL_COMMISSION_DETAIL_ID As New LongValuePropertyInfo
      With LONG__ORDER_DETAIL_COMMISSION_DETAIL_ID
         .Name = "OrderDetailCommissionDetailId" ' Do not localize
         .ColumnName = "ORDER_DETAIL_COMMISSION_DETAIL_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Order Detail Commission Detail Id"
         .Description = "This value property displays the Order Detail Commission Detail ID."
         .IsValueType = True
         .IsAutoNumbered = True
         .IsRequired = True
         .IsReadOnly.OnUpdate = True
         .KeyPosition = 1
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(LONG__ORDER_DETAIL_COMMISSION_DETAIL_ID)

      ' Same range and read-only-on-update rule as the key, but without auto-numbering or a key
      ' position.
      Dim LONG__ORDER_DETAIL_COMMISSION_ID As New LongValuePropertyInfo
      With LONG__ORDER_DETAIL_COMMISSION_ID
         .Name = "OrderDetailCommissionId" ' Do not localize
         .ColumnName = "ORDER_DETAIL_COMMISSION_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Order Detail Commission Id"
         .Description = "This value property displays the Order Detail Commission ID."
         .IsValueType = True
         .IsRequired = True
         .IsReadOnly.OnUpdate = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(LONG__ORDER_DETAIL_COMMISSION_ID)

      ' The activity date is required, while the status date below carries no IsRequired.
      Dim DATET__COMMISSION_ACTIVITY_DATE As New DateValuePropertyInfo
      With DATET__COMMISSION_ACTIVITY_DATE
         .Name = "CommissionActivityDate" ' Do not localize
         .ColumnName = "COMMISSION_ACTIVITY_DATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Commission Activity Date"
         .Description = "This value property displays the date of teh commission activity. The is set by the system, unless the user is creating a manual adjustment record."
         .IsValueType = True
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      Schema.Add(DATET__COMMISSION_ACTIVITY_DATE)

      Dim DATET__COMMISSION_ACTIVITY_STATUS_DATE As New DateValuePropertyInfo
      With DATET__COMMISSION_ACTIVITY_STATUS_DATE
         .Name = "CommissionActivityStatusDate" ' Do not localize
         .ColumnName = "COMMISSION_ACTIVITY_STATUS_DATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Commission Activity Status Date"
         .Description = "This value property displays the date on which the CommissionActivityStatus was last updated."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      Schema.Add(DATET__COMMISSION_ACTIVITY_STATUS_DATE)

      ' The range 0 to 999.999 allows values such as 12.5 or 150, but rejects 1000 and negatives.
      Dim DEC__COMMISSION_PERCENT As New DecimalValuePropertyInfo
      With DEC__COMMISSION_PERCENT
         .Name = "CommissionPercent" ' Do not localize
         ' The column name COMMISSION_PCT differs from the property name CommissionPercent. The
         ' mapping depends on both strings, so rename one only together with the table or property
         ' it names.
         .ColumnName = "COMMISSION_PCT"
         .Type = GetType(System.Decimal)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Commission Percent"
         .Description = "This value property displays the commission percent to be awarded."
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0
         .MaxValue = 999.999D
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "PERCENTAGE"
      End With
      Schema.Add(DEC__COMMISSION_PERCENT)

      ' Amounts are signed and run from -9999999999999.99 to 9999999999999.99, which is thirteen
      ' integer digits and two decimals, so negative values such as adjustments fit.
      Dim DEC__BASE_COMMISSIONABLE_AMOUNT As New DecimalValuePropertyInfo
      With DEC__BASE_COMMISSIONABLE_AMOUNT
         .Name = "BaseCommissionableAmount" ' Do not localize
         .ColumnName = "BASE_COMMISSIONABLE_AMOUNT"
         .Type = GetType(System.Decimal)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Base Commissionable Amount"
         .Description = "This value property displays the Base Commissionable Amount."
         .IsValueType = True
         .IsRequired = True
         .MinValue = -9999999999999.99D
         .MaxValue = 9999999999999.99D
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "AMOUNT"
      End With
      Schema.Add(DEC__BASE_COMMISSIONABLE_AMOUNT)

      ' Same signed AMOUNT range and required rule as BaseCommissionableAmount.
      Dim DEC__BASE_COMMISSION_AMOUNT As New DecimalValuePropertyInfo
      With DEC__BASE_COMMISSION_AMOUNT
         .Name = "BaseCommissionAmount" ' Do not localize
         .ColumnName = "BASE_COMMISSION_AMOUNT"
         .Type = GetType(System.Decimal)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Base Commission Amount"
         .Description = "This value property displays the Base Commission Amount."
         .IsValueType = True
         .IsRequired = True
         .MinValue = -9999999999999.99D
         .MaxValue = 9999999999999.99D
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "AMOUNT"
      End With
      Schema.Add(DEC__BASE_COMMISSION_AMOUNT)

      ' Neither boolean flag, ManualUpdateFlag nor OverrideFlag, is required. Both use the YES_NO
      ' type reference.
      Dim BOOL__MANUAL_UPDATE_FLAG As New BooleanValuePropertyInfo
      With BOOL__MANUAL_UPDATE_FLAG
         .Name = "ManualUpdateFlag" ' Do not localize
         .ColumnName = "MANUAL_UPDATE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Manual Update Flag"
         .Description = "This value property allows for the setting of the Manual Update flag."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      Schema.Add(BOOL__MANUAL_UPDATE_FLAG)

      ' Unlike the two ids above, the payment id is neither required nor read-only on update, so
      ' it can stay unset or change later.
      Dim LONG__COMMISSION_PAYMENT_ID As New LongValuePropertyInfo
      With LONG__COMMISSION_PAYMENT_ID
         .Name = "CommissionPaymentId" ' Do not localize
         .ColumnName = "COMMISSION_PAYMENT_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Commission Payment Id"
         .Description = "This value property displays the commission Payment ID."
         .IsValueType = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(LONG__COMMISSION_PAYMENT_ID)

      Dim BOOL__OVERRIDE_FLAG As New BooleanValuePropertyInfo
      With BOOL__OVERRIDE_FLAG
         .Name = "OverrideFlag" ' Do not localize
         .ColumnName = "OVERRIDE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Override Flag"
         .Description = "This value property identifies that a commission detail record has been manually overridden and changed."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      Schema.Add(BOOL__OVERRIDE_FLAG)

      ' Comments are optional and capped at 255 characters.
      Dim STRNG__COMMENTS As New StringValuePropertyInfo
      With STRNG__COMMENTS
         .Name = "Comments" ' Do not localize
         .ColumnName = "COMMENTS"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Comments"
         .Description = "This value property displays any additional comments about the sales rep or agency that will receive the commission."
         .IsValueType = True
         .MaxLength = 255
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "COMMENTS_MEDIUM"
      End With
      Schema.Add(STRNG__COMMENTS)

      ' AddedBy is required, capped at 20 characters and uppercased by its capitalization rule.
      ' Its column is ADDOPER, not a name derived from the property.
      Dim STRNG__ADDOPER As New StringValuePropertyInfo
      With STRNG__ADDOPER
         .Name = "AddedBy" ' Do not localize
         .ColumnName = "ADDOPER"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added By"
         .Description = "This value property displays the name of the person who created the record."
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.UpperCase
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      Schema.Add(STRNG__ADDOPER)

      ' AddedOn is required, whereas ChangedOn further down is optional.
      Dim DATET__ADDDATE As New DateValuePropertyInfo
      With DATET__ADDDATE
         .Name = "AddedOn" ' Do not localize
         .ColumnName = "ADDDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added On"
         .Description = "This value property displays the date the record was created."
         .IsValueType = True
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      Schema.Add(DATET__ADDDATE)

      ' ChangedBy has the same length and uppercase rules as AddedBy but is not required.
      Dim STRNG__MODOPER As New StringValuePropertyInfo
      With STRNG__MODOPER
         .Name = "ChangedBy" ' Do not localize
         .ColumnName = "MODOPER"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Changed By"
         .Description = "This value property displays the name of the person who last modified the record."
         .IsValueType = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.UpperCase
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      Schema.Add(STRNG__MODOPER)

      Dim DATET__MODDATE As New DateValuePropertyInfo
      With DATET__MODDATE
         .Name = "ChangedOn" ' Do not localize
         .ColumnName = "MODDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Changed On"
         .Description = "This value property displays the date the record was last modified."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      Schema.Add(DATET__MODDATE)

      ' The concurrency id is required, and unlike the other ids its range also allows negatives,
      ' down to -999999999999.
      Dim LONG__CONCURRENCY_ID As New LongValuePropertyInfo
      With LONG__CONCURRENCY_ID
         .Name = "ConcurrencyId" ' Do not localize
         .ColumnName = "CONCURRENCY_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Concurrency Id"
         .Description = "This value property displays the concurrency ID."
         .IsValueType = True
         .IsRequired = True
         .MinValue = -999999999999
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(LONG__CONCURRENCY_ID)

      ' Code properties are typed as AppCode and carry CodeParameters that choose which code list
      ' applies. Here the list is Type COMMISSION_ACT_CODE within Subsystem ORD. This code is
      ' required and read-only on update.
      Dim CD__COMMISSION_ACTIVITY_CODE As New CodePropertyInfo
      With CD__COMMISSION_ACTIVITY_CODE
         .Name = "CommissionActivityCode" ' Do not localize
         .ColumnName = "COMMISSION_ACTIVITY_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Commission Activity Code"
         .Description = "This code property displays the Commission Activity code,"
         .IsRequired = True
         .IsReadOnly.OnUpdate = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CodeParameter("Type", "COMMISSION_ACT_CODE", False))
         .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(CD__COMMISSION_ACTIVITY_CODE)

      ' The adjustment reason code is the only code property without a Subsystem parameter and the
      ' only one that is not required.
      Dim CD__ADJUSTMENT_REASON_CODE As New CodePropertyInfo
      With CD__ADJUSTMENT_REASON_CODE
         .Name = "AdjustmentReasonCode" ' Do not localize
         .ColumnName = "ADJUSTMENT_REASON_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Adjustment Reason Code"
         .Description = "This code property displays the Adjustment Reason code."
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CodeParameter("Type", "ADJUSTMENT_REASON", False))
      End With
      Schema.Add(CD__ADJUSTMENT_REASON_CODE)

      ' The column name COMMISSION_ACT_STATUS_CODE is shortened from the property name, so keep
      ' both strings in step with their targets.
      Dim CD__COMMISSION_ACTIVITY_STATUS_CODE As New CodePropertyInfo
      With CD__COMMISSION_ACTIVITY_STATUS_CODE
         .Name = "CommissionActivityStatusCode" ' Do not localize
         .ColumnName = "COMMISSION_ACT_STATUS_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Commission Activity Status Code"
         .Description = "This code property displays the Commission Activity Status code."
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CodeParameter("Type", "COMMISSION_ACT_STATUS", False))
         .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(CD__COMMISSION_ACTIVITY_STATUS_CODE)

      ' The price source code is required and looked up by Type COMMISSION_PRICE_SOURCE within
      ' Subsystem ORD.
      Dim CD__COMMISSION_PRICE_SOURCE_CODE As New CodePropertyInfo
      With CD__COMMISSION_PRICE_SOURCE_CODE
         .Name = "CommissionPriceSourceCode" ' Do not localize
         .ColumnName = "COMMISSION_PRICE_SOURCE_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Commission Price Source Code"
         .Description = "This code property displays the Commission Price Source code."
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CodeParameter("Type", "COMMISSION_PRICE_SOURCE", False))
         .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(CD__COMMISSION_PRICE_SOURCE_CODE)

      ' The column COMMISSION_PYMT_STATUS_CODE and the code Type COMMISSION_PYMT_STATUS are
      ' abbreviated differently from the property name CommissionPaymentStatusCode.
      Dim CD__COMMISSION_PAYMENT_STATUS_CODE As New CodePropertyInfo
      With CD__COMMISSION_PAYMENT_STATUS_CODE
         .Name = "CommissionPaymentStatusCode" ' Do not localize
         .ColumnName = "COMMISSION_PYMT_STATUS_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Commission Payment Status Code"
         .Description = "This code property displays the Commission Payment Status code."
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CodeParameter("Type", "COMMISSION_PYMT_STATUS", False))
         .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(CD__COMMISSION_PAYMENT_STATUS_CODE)

      ' The finished schema is added once, after all properties are in place.
      Me.Schemas.Add(Schema)
   End Sub
   ''' <summary>
   ''' This shared method needs no instance. It resolves the concrete item type from the interface,
   ''' then looks for a public static PropertyDescriptors method on it. FlattenHierarchy lets a
   ''' static method inherited from a base type be found as well.
   ''' </summary>
   Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim ItemType As Type
      Dim Method As System.Reflection.MethodInfo
      ItemType = Global.App.GetAPITypeForInterface(GetType(IOrderDetailCommissionDetail))
      Method = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, TypeDescriptor.GetProperties describes the type's
      ' properties instead.
      If Method Is Nothing Then
         Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Else
         ' The method is static, so Invoke gets no target object and no arguments. The result is
         ' cast to PropertyDescriptorCollection.
         Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
   End Function
End Class
End Namespace
