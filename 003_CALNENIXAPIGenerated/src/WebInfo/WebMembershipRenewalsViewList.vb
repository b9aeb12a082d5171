' Holds a list of membership renewal rows read from the WEB_MBR_RENEWALS_VW database view, built
' on BusinessObjectCollection. InitializeClass fixes the list name, the namespace, and the
' interface and concrete types for the list and its items. InitializeSchema describes each column,
' with order number and order line number as the two key parts, and needs _ListInterface already
' set. Fill narrows the query to one order line through the shared Filter before loading. Typed
' Item, Add, AddNew, CreateNew and Remove shadow the base members, and PropertyDescriptors defers
' to the item type's own descriptor function when it has one.
Imports System.ComponentModel

Namespace WebInfo

    <Serializable()> _
    <Description("A collection of Web Membership Renewals View objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class WebMembershipRenewalsViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsViewList

#Region "Reserved Stuff"

        ''' <summary>
        ''' The constructors only forward to BusinessObjectCollection; the list's types and schema
        ''' come from the two overrides below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name already set is kept; only an empty one is replaced with the default list
            ' name.
            If Name.Length = 0 Then Name = "WebMembershipRenewalsViewList"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
            _ListInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalsViewList)
            ' Both concrete types are resolved from their interfaces at run time, so the list and
            ' its items may be classes registered for those interfaces rather than this one; each
            ' interface field must be set before its lookup.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalsView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

        Public Shadows ReadOnly Property Item(nIndex As Integer) As API.WebInfo.IWebMembershipRenewalsView
            Get
                ' An out-of-range index returns Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return items, while -1 or 3 return Nothing, so callers must check
                ' the result.
                Return If(nIndex >= 0 And nIndex < Items.Count, CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebMembershipRenewalsView), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Resetting the filter first keeps conditions from an earlier Fill from narrowing this
        ''' one. The two filter names match the schema properties at key positions 1 and 2. The
        ''' parameterless Fill runs only after both conditions are in place.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)
            MyBase.Filter.Reset()
            MyBase.Filter.Add("OrderNumber", OrderNumber)
            MyBase.Filter.Add("OrderLineNumber", OrderLineNumber)
            Fill()
        End Sub

        Public Shadows Function Add(Item As CALNENIX.API.WebInfo.IWebMembershipRenewalsView) As Integer
            MyBase.Add(Item)
            ' Count - 1 is the new item's position when the base Add appends at the end; e.g.
            ' adding to a list of two items returns 2.
            Return (Count - 1)
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalsView
            Return CType(MyBase.AddNew, CALNENIX.API.WebInfo.IWebMembershipRenewalsView)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this obtains the item from BaseCreateNew and sets IsNewObjectFlag itself
        ''' before returning it typed as the item interface.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalsView
            Dim newItem As CALNENIX.API.Core.IBusinessObject
            newItem = MyBase.BaseCreateNew
            newItem.IsNewObjectFlag = True
            Return CType(newItem, CALNENIX.API.WebInfo.IWebMembershipRenewalsView)
        End Function

        Public Shadows Sub Remove(Item As CALNENIX.API.WebInfo.IWebMembershipRenewalsView)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Describes the view's columns. Each property info maps a property Name to a ColumnName
        ''' and carries type, caption, length or numeric range, and whether a value is required.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As CALNENIX.API.Core.ISchema
            Dim PVI_name, PVI_caption As CALNENIX.API.Core.StringValuePropertyInfo
            Dim OVI_relatedObject As CALNENIX.API.Core.ObjectValuePropertyInfo
            Dim PVI_date As CALNENIX.API.Core.DateValuePropertyInfo
            Dim PVI_string As CALNENIX.API.Core.StringValuePropertyInfo
            Dim PVI_numeric As CALNENIX.API.Core.DecimalValuePropertyInfo
            Dim PVI_orderqty As CALNENIX.API.Core.LongValuePropertyInfo
            Dim PVI_orderkey As CALNENIX.API.Core.StringValuePropertyInfo
            Dim PVI_orgId, PVI_orgunitID As CALNENIX.API.Core.StringValuePropertyInfo

            schema = New CALNENIX.API.Core.Schema
            ' Uses the list interface's full name, so this fails if InitializeClass has not yet
            ' set _ListInterface.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Web Membership Renewals View"
            schema.TableName = "WEB_MBR_RENEWALS_VW"
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            ' Neither organization column has a KeyPosition, so the key is only order number and
            ' line. Both are required, at most 8 characters, and use the All capitalization rule.
            PVI_orgId = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_orgId
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            schema.Add(PVI_orgId)

            PVI_orgunitID = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_orgunitID
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            schema.Add(PVI_orgunitID)

            PVI_string = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_string
                .Name = "OrderNumber"
                .ColumnName = "order_no"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 makes the order number the first part of the item key, with
                ' OrderLineNumber second.
                .KeyPosition = 1
                .MaxLength = 10
                ' Order numbers are set to pad on the left with '0' within the 10-character limit,
                ' with a PaddingPrefix of "1"; how these are applied is up to the property info
                ' class.
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORDER_NO"
            End With
            schema.Add(PVI_string)

            PVI_numeric = New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PVI_numeric
                .Name = "OrderLineNumber"
                .ColumnName = "order_line_no"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are limited to -999 through 999; Fill takes a Decimal line number,
                ' matching this Decimal property.
                .MinValue = -999D
                .MaxValue = 999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            schema.Add(PVI_numeric)

            PVI_date = New CALNENIX.API.Core.DateValuePropertyInfo
            With PVI_date
                .Name = "OrderDate"
                .ColumnName = "order_date"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            schema.Add(PVI_date)

            PVI_caption = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_caption
                .Name = "Description"
                .ColumnName = "Description"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "COMMENTS_SHORT"
            End With
            schema.Add(PVI_caption)

            PVI_orderqty = New CALNENIX.API.Core.LongValuePropertyInfo
            With PVI_orderqty
                .Name = "OrderQuantity"
                .ColumnName = "order_qty"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Order Quantity"
                .Description = "Order Quantity"
                .IsValueType = True
                .IsRequired = True
                ' Quantity allows ten digits either side of zero, -9999999999 to 9999999999, which
                ' exceeds the Integer range, so the property is a Long.
                .MinValue = -9999999999L
                .MaxValue = 9999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "QUANTITY"
            End With
            schema.Add(PVI_orderqty)

            ' PVI_numeric is given a new instance before reuse; without the New, this block would
            ' change the OrderLineNumber entry already added. PVI_caption and PVI_name are reused
            ' the same way below.
            PVI_numeric = New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PVI_numeric
                .Name = "BaseBalanceAmount"
                .ColumnName = "base_balance_amount"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Base Balance Amount"
                .Description = "Base Balance Amount"
                .IsValueType = True
                ' Not required, unlike the order columns above; amounts run to two decimal places
                ' within plus or minus 99999999.99.
                .MinValue = -99999999.99D
                .MaxValue = 99999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            schema.Add(PVI_numeric)

            PVI_orderkey = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_orderkey
                .Name = "Orderkey"
                .ColumnName = "ORDERKEY"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Orderkey"
                .Description = "Orderkey"
                .IsValueType = True
                ' Orderkey, Billcustomer and Shipcustomer each allow up to 8000 characters and
                ' none is required.
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "varchar"
            End With
            schema.Add(PVI_orderkey)

            PVI_name = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_name
                .Name = "Billcustomer"
                .ColumnName = "BILLCUSTOMER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Billcustomer"
                .Description = "Billcustomer"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "varchar"
            End With
            schema.Add(PVI_name)

            PVI_caption = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_caption
                .Name = "Shipcustomer"
                .ColumnName = "SHIPCUSTOMER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Shipcustomer"
                .Description = "Shipcustomer"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "varchar"
            End With
            schema.Add(PVI_caption)

            PVI_name = New CALNENIX.API.Core.StringValuePropertyInfo
            With PVI_name
                .Name = "PricingCurrencyCode"
                .ColumnName = "pricing_currency_code"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Pricing Currency Code"
                .Description = "Pricing Currency Code"
                .IsValueType = True
                .MaxLength = 6
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "CURRENCY"
            End With
            schema.Add(PVI_name)

            'create PVI qualified Rate Structure
            OVI_relatedObject = New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Unlike every other entry here, QualifiedRateStructures sets no ColumnName and is
            ' typed as an ArrayList.
            With OVI_relatedObject
                .Name = "QualifiedRateStructures"
                .Type = GetType(ArrayList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
                .Caption = "Qualified Rate Structures"
                .Description = "Qualified Rate Structures"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
            End With
            schema.Add(OVI_relatedObject)

            ' The schema is added once, after every entry is in place.
            Me.Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Looks on the item type for a public static PropertyDescriptors method, counting
        ''' inherited ones through FlattenHierarchy, and calls it with no instance and no arguments.
        ''' The sub-product view class above defines a method of that shape.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim method As System.Reflection.MethodInfo
            Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalsView))
            method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' If the item type has no such method, the standard TypeDescriptor list of all its
                ' properties is returned, with no name ordering applied.
                Return TypeDescriptor.GetProperties(itemType)
            End If
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
