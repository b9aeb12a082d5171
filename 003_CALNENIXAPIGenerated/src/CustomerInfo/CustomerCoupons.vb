' Holds customer coupon business objects and describes how each one maps to the CUS_COUPON table.
' The constructors hand off to the base collection. InitializeClass sets the name, namespace, and
' list and item types, and the types are looked up at run time from their interfaces.
' InitializeSchema then builds the column, key, validation and relationship metadata that
' describes one item. Fill(CouponId) replaces the collection's filter with a single coupon
' criterion before loading. The shared PropertyDescriptors function reports the item type's
' bindable properties.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
  <System.Serializable(), System.ComponentModel.ListBindable(True),
  System.ComponentModel.Bindable(True),
  System.ComponentModel.Description("A collection of Customer Coupon objects")>
  Partial Public Class CustomerCoupons
    Inherits BusinessObjectCollection
    Implements ICustomerCoupons

    ''' <summary>
    ''' Parameterless constructor that does nothing beyond the base construction.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a collection for one organization and organization unit, whose values are passed
    ''' straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a collection attached to a parent business object under the given name;
    ''' InitializeClass keeps this name because it only assigns a default when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor needed for the Serializable attribute's custom pattern; all
    ''' restoring of state is left to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's identity and types. InitializeSchema names its schema from
    ''' _ListInterface.FullName, so that field must be set before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name supplied by the named constructor is preserved, and only an empty name falls back
      ' to the class default.
      If Me.Name.Length = 0 Then
        Me.Name = "CustomerCoupons"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
      _ListInterface = GetType(ICustomerCoupons)
      ' The concrete list and item types come from App's interface-to-type lookup rather than
      ' being fixed here, so they may differ from this class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerCoupon)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region " Intelligent Item Property "

    ''' <summary>
    ''' Returns Nothing for an out-of-range index instead of throwing: with three items, indexes 0
    ''' to 2 return coupons, while -1 and 3 both return Nothing. Callers must check for Nothing.
    ''' Both comparisons are always evaluated because And does not short-circuit, which is harmless
    ''' here.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCoupon Implements CALNENIX.API.CustomerInfo.ICustomerCoupons.Item
      Get
        If (nIndex >= 0) And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerCoupon)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the coupons with one coupon ID. Resetting first drops any earlier criteria, so only
    ''' the CouponId condition applies, and the number is passed as text, so 42 becomes "42". The
    ''' parameterless Fill then loads using that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CouponId As Long)
      Me.Filter.Reset()
      Me.Filter.Add("CouponId", CStr(CouponId))
      Me.[Fill]()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1, which is only correct if the base Add appends the item at
    ''' the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ICustomerCoupon) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCoupons.Add
      MyBase.Add(Item)
      ' return index of added item
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Exposes the base AddNew with the coupon interface as its return type.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCoupon
      Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds an item through the base factory and marks it as a new object before handing it back
    ''' as a coupon.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCoupon Implements CALNENIX.API.CustomerInfo.ICustomerCoupons.CreateNew
      Dim _CustomerCoupon As IBusinessObject = MyBase.BaseCreateNew
      ' Do New Item Specific Initializations Here
      _CustomerCoupon.IsNewObjectFlag = True
      Return _CustomerCoupon
    End Function

    ''' <summary>
    ''' Shadows the base Remove so the interface's Remove takes a coupon, and passes the item
    ''' straight to the base.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As ICustomerCoupon) Implements CALNENIX.API.CustomerInfo.ICustomerCoupons.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema that describes one coupon. Each property info gives the column,
    ''' type, caption, validation limits and type reference, and is added to the schema in this
    ''' order. The finished schema is registered with Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim _DateCreatedSchema As ISchema = New Schema
      ' The schema is keyed by the list interface's full name, which InitializeClass sets.
      _DateCreatedSchema.Name = _ListInterface.FullName
      _DateCreatedSchema.ItemCaption = "Customer Coupon"

      _DateCreatedSchema.TableName = "CUS_COUPON"
      _DateCreatedSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      ' &&&&
      Dim OrganizationPropertyInfo As New StringValuePropertyInfo
      ' Organization ID is required, limited to 8 characters and upper-cased; it and the org unit
      ' below are protected members of the item.
      With OrganizationPropertyInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORG"
      End With
      _DateCreatedSchema.Add(OrganizationPropertyInfo)
      ' &&&&
      Dim OrganizationUnitIdPropertyInfo As New StringValuePropertyInfo
      ' Same rules as the organization ID: required, at most 8 characters, upper-cased.
      With OrganizationUnitIdPropertyInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORG"
      End With
      _DateCreatedSchema.Add(OrganizationUnitIdPropertyInfo)
      ' &&&&
      Dim CouponIdPropertyInfo As New LongValuePropertyInfo
      ' CouponId is the only property in this schema given a KeyPosition, so it alone forms the
      ' key. Its range of plus or minus 999,999,999,999 allows up to twelve digits.
      With CouponIdPropertyInfo
        .Name = "CouponId"
        .ColumnName = "COUPON_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Coupon ID"
        .Description = "This value property displays the coupon ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"
      End With
      _DateCreatedSchema.Add(CouponIdPropertyInfo)
      '!!!!
      Dim CouponCodePropertyInfo As New StringValuePropertyInfo
      ' The coupon code is required and may be up to 8000 characters. The Orders relationship
      ' below matches on this property rather than on CouponId.
      With CouponCodePropertyInfo
        .Name = "CouponCode"
        .ColumnName = "COUPON_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Coupon"
        .Description = "This value property displays the coupon code."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "varchar"
      End With
      _DateCreatedSchema.Add(CouponCodePropertyInfo)
      '!!!!
      Dim MasterCustomerIdPropertyInfo As New StringValuePropertyInfo
      ' Required customer ID whose maximum length comes from the application's runtime parameters
      ' rather than a constant. It is upper-cased and set to pad on the left with "0" and no
      ' prefix.
      With MasterCustomerIdPropertyInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Ship-To ID"
        .Description = "This value property displays the Ship-To ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "CUSTOMER_ID"
      End With
      _DateCreatedSchema.Add(MasterCustomerIdPropertyInfo)
      '!!!!
      Dim SubCustomerIdPropertyInfo As New IntegerValuePropertyInfo
      ' Sub customer ID is required and limited to the range -999 to 999.
      With SubCustomerIdPropertyInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "SUB_SEQUENCE"
      End With
      _DateCreatedSchema.Add(SubCustomerIdPropertyInfo)
      '!!!!
      Dim OriginalOrderNumberPropertyInfo As New StringValuePropertyInfo
      ' Optional, at most 10 characters, and set to pad on the left with "0" using the prefix "1".
      ' Target order number below uses the same settings.
      With OriginalOrderNumberPropertyInfo
        .Name = "OriginalOrderNumber"
        .ColumnName = "ORIGINAL_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Original Order Number"
        .Description = "This value property displays the original order number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORDER_NO"
      End With
      _DateCreatedSchema.Add(OriginalOrderNumberPropertyInfo)
      '!!!!
      Dim OriginalOrderLineNumberPropertyInfo As New DecimalValuePropertyInfo
      ' Optional decimal line number limited to plus or minus 999,999,999,999,999,999, which is
      ' eighteen digits.
      With OriginalOrderLineNumberPropertyInfo
        .Name = "OriginalOrderLineNumber"
        .ColumnName = "ORIGINAL_ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Original Line"
        .Description = "This value property displays the original line number."
        .IsValueType = True
        .MinValue = -999999999999999999D
        .MaxValue = 999999999999999999D
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "numeric"
      End With
      _DateCreatedSchema.Add(OriginalOrderLineNumberPropertyInfo)
      '!!!!
      Dim TargetOrderNumberPropertyInfo As New StringValuePropertyInfo
      With TargetOrderNumberPropertyInfo
        .Name = "TargetOrderNumber"
        .ColumnName = "TARGET_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Target Order Number"
        .Description = "This value property displays the target order number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORDER_NO"
      End With
      _DateCreatedSchema.Add(TargetOrderNumberPropertyInfo)
      '!!!!
      Dim TargetOrderLineNumberPropertyInfo As New DecimalValuePropertyInfo
      With TargetOrderLineNumberPropertyInfo
        .Name = "TargetOrderLineNumber"
        .ColumnName = "TARGET_ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Target Line"
        .Description = "This value property displays the target order line number."
        .IsValueType = True
        .MinValue = -999999999999999999D
        .MaxValue = 999999999999999999D
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "numeric"
      End With
      _DateCreatedSchema.Add(TargetOrderLineNumberPropertyInfo)
      '!!!!
      Dim StatusDatePropertyInfo As New DateValuePropertyInfo
      ' Status and expiration dates are optional and have no default.
      With StatusDatePropertyInfo
        .Name = "StatusDate"
        .ColumnName = "STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Status Date"
        .Description = "This value property displays the status date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      _DateCreatedSchema.Add(StatusDatePropertyInfo)
      '!!!!
      Dim ExpirationDatePropertyInfo As New DateValuePropertyInfo
      With ExpirationDatePropertyInfo
        .Name = "ExpirationDate"
        .ColumnName = "EXPIRATION_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Expiration"
        .Description = "This value property displays the expiration date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      _DateCreatedSchema.Add(ExpirationDatePropertyInfo)
      ' &&&&
      Dim AddedByPropertyInfo As New StringValuePropertyInfo
      ' Required user name of at most 20 characters, upper-cased.
      With AddedByPropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      _DateCreatedSchema.Add(AddedByPropertyInfo)
      ' &&&&
      Dim AddedOnPropertyInfo As New DateValuePropertyInfo
      ' The default is the server's date with the time part removed, taken when the schema is
      ' built. A server time of 14:35 gives midnight of that day.
      With AddedOnPropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      _DateCreatedSchema.Add(AddedOnPropertyInfo)
      ' &&&&
      Dim ChangedByPropertyInfo As New StringValuePropertyInfo
      ' Optional, unlike AddedBy, but otherwise limited in the same way: at most 20 characters,
      ' upper-cased.
      With ChangedByPropertyInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      _DateCreatedSchema.Add(ChangedByPropertyInfo)
      ' &&&&
      Dim ChangedOnPropertyInfo As New DateValuePropertyInfo
      With ChangedOnPropertyInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last changed."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      _DateCreatedSchema.Add(ChangedOnPropertyInfo)
      ' &&&&
      Dim ConcurrencyIDPropertyInfo As New LongValuePropertyInfo
      ' Required concurrency value that defaults to 0, with the same twelve-digit range as
      ' CouponId.
      With ConcurrencyIDPropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "CONCURRENCY_ID"
      End With
      _DateCreatedSchema.Add(ConcurrencyIDPropertyInfo)
      ' &&&&
      Dim StatusCodePropertyInfo As New CodePropertyInfo
      ' A code property rather than a data property. Its values come from the AppCode type with
      ' the parameter Type set to STATUS, and it defaults to "A".
      With StatusCodePropertyInfo
        .Name = "StatusCode"
        .ColumnName = "STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Status"
        .Description = "This code property displays the Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Protected
        .Parameters.Add(New CodeParameter("Type", "STATUS", False))
        .DefaultValue = "A"
      End With
      _DateCreatedSchema.Add(StatusCodePropertyInfo)
      '!!!!
      Dim OrdersPropertyInfo As New ListPropertyInfo
      ' Child order details linked by matching the coupon's CouponCode to the detail's CouponCode.
      ' The link is a composition with occurrence limits of 0 and 0. The property has no column
      ' because it is a list, not stored data.
      With OrdersPropertyInfo
        .Name = "Orders"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Orders"
        .Description = "This list property displays orders referenced by this coupon."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, ValuePropogationFlags.Default))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.Protected
      End With
      _DateCreatedSchema.Add(OrdersPropertyInfo)

      ' Only after this Add is the schema available to the collection; a property added to the
      ' schema after this line would still be part of it, but none are.
      Schemas.Add(_DateCreatedSchema)
    End Sub

    ''' <summary>
    ''' Gives designers and binding code the coupon item's property descriptors without needing an
    ''' instance. It first resolves the concrete item type and searches it, including inherited
    ''' members, for a public shared PropertyDescriptors method. If one exists it is invoked with no
    ''' target and no arguments. Otherwise the standard TypeDescriptor properties of that type are
    ''' returned.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim shadowMethodInfo As Reflection.MethodInfo
      Dim CouponType As System.Type = App.GetAPITypeForInterface(GetType(ICustomerCoupon))
      shadowMethodInfo = CouponType.GetMethod( _
        "PropertyDescriptors", _
         Reflection.BindingFlags.FlattenHierarchy _
        Or Reflection.BindingFlags.Public _
        Or Reflection.BindingFlags.Static)
      If shadowMethodInfo Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(CouponType)
      Else
        ' the shared property descriptors method exists - call it
        Return CType(shadowMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
