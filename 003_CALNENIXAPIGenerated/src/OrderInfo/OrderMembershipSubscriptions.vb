' Provides a typed, bindable collection of order membership subscription objects together with the
' schema that maps each item to the ORDER_MBR_SUBSCRIPTION table. InitializeClass sets the
' collection's identity, including the list and item interfaces and the concrete types resolved
' from them. InitializeSchema then reads _ListInterface to name the schema, so it relies on
' InitializeClass having run first. Fill writes the five key values into the collection's Filter
' and then hands off to the base Fill. Those five values match the columns the schema gives
' KeyPosition 1 to 5. The other members cast between the base IBusinessObject signatures and the
' subscription item interface.
Imports CALNENIX.Enumerations
Namespace OrderInfo

''' <summary>
''' The Shadows members hide the base collection's IBusinessObject-typed versions. Callers holding
''' this class get subscription-typed results, while callers holding a base-typed reference still
''' reach the base members.
''' </summary>
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of OrderMembershipSubscription objects."), ComponentModel.Bindable(True)> _
  Public Class OrderMembershipSubscriptions
    Inherits API.Core.BusinessObjectCollection
    Implements API.OrderInfo.IOrderMembershipSubscriptions


#Region " Constructors "

    ''' <summary>
    ''' No setup happens here. InitializeClass and InitializeSchema are overrides, and none of these
    ''' constructors calls them directly.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers through unchanged; this class
    ''' keeps no field of its own for them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' If the base constructor stores this Name, it survives InitializeClass, which replaces Name
    ''' only when it is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' This is the standard deserialization constructor signature. When the type implements
    ''' ISerializable, the formatter reaches it through reflection, so it must stay even though
    ''' nothing here calls it.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub


#End Region

#Region " InitializeClass "

    ''' <summary>
    ''' Sets what the base collection uses to describe itself: a default name, the OrderInfo
    ''' namespace, and the list and item interfaces with their concrete types. InitializeSchema
    ''' reads _ListInterface, so this must run before it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Name.Length is read directly, so Name must not be Nothing here. An empty name gets the
      ' default and any other name is kept.
      If Name.Length = 0 Then
        Name = "OrderMembershipSubscriptions"
      End If

      CALNENIXNamespace = NamespaceEnum.OrderInfo

      ' The concrete list and item types are looked up from the interfaces at run time through the
      ' application object, so they may differ from this class and from the shown item interface.
      _ListInterface = GetType(API.OrderInfo.IOrderMembershipSubscriptions)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(API.OrderInfo.IOrderMembershipSubscription)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. With 3
    ''' items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so callers must check the
    ''' result.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderMembershipSubscription Implements API.OrderInfo.IOrderMembershipSubscriptions.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          ' CType to the interface succeeds only if the stored object implements it; any other
          ' object raises InvalidCastException.
          Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderMembershipSubscription)
        End If
        Return Nothing
      End Get
    End Property


    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal SubProductId As Long) Implements API.OrderInfo.IOrderMembershipSubscriptions.Fill

      ' Reset runs before the Add calls, so these five entries make up the whole filter for this
      ' load.
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("SubProductId", CStr(SubProductId))

      ' Overloads lets this call reach the base parameterless Fill, and it runs only after all
      ' five filter entries are in place.
      Fill()

    End Sub


    ''' <summary>
    ''' Adds through the base IBusinessObject overload, then returns Count - 1 as the position. If
    ''' the base add grew the list from 2 to 3 items, the result is 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As API.OrderInfo.IOrderMembershipSubscription) As Integer
      MyBase.Add(CType(Item, API.Core.IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns whatever the base AddNew produces, cast to the item interface. Unlike CreateNew,
    ''' nothing here sets IsNewObjectFlag.
    ''' </summary>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderMembershipSubscription
      Return CType(MyBase.AddNew, API.OrderInfo.IOrderMembershipSubscription)
    End Function


    ''' <summary>
    ''' Builds the item through BaseCreateNew rather than AddNew, and sets IsNewObjectFlag on it
    ''' itself before the cast.
    ''' </summary>
    Public Shadows Function CreateNew() As API.OrderInfo.IOrderMembershipSubscription Implements API.OrderInfo.IOrderMembershipSubscriptions.CreateNew
      Dim Item As API.Core.IBusinessObject
      Item = MyBase.BaseCreateNew
      Item.IsNewObjectFlag = True
      Return CType(Item, API.OrderInfo.IOrderMembershipSubscription)
    End Function


    ''' <summary>
    ''' Removes through the base IBusinessObject overload; the typed parameter only narrows what
    ''' callers can pass in.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As API.OrderInfo.IOrderMembershipSubscription)
      MyBase.Remove(CType(Item, API.Core.IBusinessObject))
    End Sub


    Public Overridable Function DeleteTransferedUnfulfilledSubscription() As Boolean Implements API.OrderInfo.IOrderMembershipSubscriptions.DeleteTransferedUnfulfilledSubscription
      Throw New System.NotImplementedException(" DeleteTransferedUnfulfilledSubscription is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Shared, so binding tools can get the item columns without an instance. It resolves the
    ''' concrete item type, then calls that type's own public static PropertyDescriptors, inherited
    ''' ones included through FlattenHierarchy. If there is none, it falls back to the type's
    ''' reflected properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim DescriptorMethod As System.Reflection.MethodInfo
      Dim APIType As System.Type = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderMembershipSubscription))
      ' GetMethod by name alone throws AmbiguousMatchException if the type exposes more than one
      ' public static PropertyDescriptors overload.
      DescriptorMethod = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If DescriptorMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
      End If
      ' Invoke gets Nothing as its target because the method is static, and Nothing as its
      ' arguments, so the method found must take no parameters. Its result is cast, so it must
      ' return a PropertyDescriptorCollection.
      Return CType(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

#Region " Append Schema "
    ''' <summary>
    ''' Builds one schema for the items: value, code, list and non-persistent properties, in that
    ''' order. Its Name comes from _ListInterface.FullName, which throws a NullReferenceException if
    ''' InitializeClass has not set _ListInterface yet.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim NewSchema As API.Core.ISchema = New API.Core.Schema
      NewSchema.Name = _ListInterface.FullName()
      NewSchema.ItemCaption = "Order Membership Subscription"
      ' TableName and the ColumnName of each property below tie the properties to this table. The
      ' properties in the last region set no ColumnName.
      NewSchema.TableName = "ORDER_MBR_SUBSCRIPTION"
      NewSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

#Region " Value properties "
      ' OrderNumber is key position 1 of the five that Fill filters on. It is required and marked
      ' read-only on update, and is left-padded with '0' up to length 10 with "1" as the padding
      ' prefix.
      Dim OrderNumberPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With OrderNumberPropertyInfo
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = CChar("0")
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      NewSchema.Add(OrderNumberPropertyInfo)

      ' OrderLineNumber is key position 2 and accepts -999 to 999, so negative values pass too,
      ' unlike SubCustomerId's 0 to 999.
      Dim OrderLineNumberPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
      With OrderLineNumberPropertyInfo
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      NewSchema.Add(OrderLineNumberPropertyInfo)


      ' MasterCustomerId is key position 3 but, unlike the other four key fields, sets no
      ' IsReadOnly.OnUpdate. Its MaxLength is copied from the runtime parameters when this schema
      ' is built.
      Dim MasterCustomerIdPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With MasterCustomerIdPropertyInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Ship-To ID"
        .Description = "This value property displays the ship-to ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
        ' Customer IDs are uppercased and left-padded with '0' using an empty prefix, unlike
        ' OrderNumber's "1".
        .Capitalization = CapitalizationRuleEnum.Upper
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = CChar("0")
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      NewSchema.Add(MasterCustomerIdPropertyInfo)
      ' SubCustomerId is key position 4. Paired with MasterCustomerId, it is the join used by the
      ' Customer, CustomerAddressDetailInfo and MembershipAssociateInfo relationships below.
      Dim SubCustomerIdPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
      With SubCustomerIdPropertyInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      NewSchema.Add(SubCustomerIdPropertyInfo)

      ' SubProductId is key position 5, a Long with a 12-digit ceiling of 999999999999, which is
      ' beyond the Integer range. It also feeds both rate code lookups and the Product
      ' relationship.
      Dim SubProductIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With SubProductIdPropertyInfo
        .Name = "SubProductId"
        .ColumnName = "SUB_PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Subscription"
        .Description = "This value property displays the subscription ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 5
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      NewSchema.Add(SubProductIdPropertyInfo)

      ' CustomerAddressId is required but not part of the key. Together with AddressTypeCode, it
      ' picks the address in the CustomerAddressDetailInfo relationship.
      Dim CustomerAddressIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With CustomerAddressIdPropertyInfo
        .Name = "CustomerAddressId"
        .ColumnName = "CUS_ADDRESS_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address ID"
        .Description = "This value property displays the customer address ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      NewSchema.Add(CustomerAddressIdPropertyInfo)


      ' OrderQuantity defaults to 1 and allows 0 to 9999999999. That 10-digit ceiling needs the
      ' Long type.
      Dim OrderQuantityPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With OrderQuantityPropertyInfo
        .Name = "OrderQuantity"
        .ColumnName = "ORDER_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Quantity"
        .Description = "This value property displays the order quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 1
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "QUANTITY"
      End With
      NewSchema.Add(OrderQuantityPropertyInfo)


      Dim BackIssuesFlagPropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With BackIssuesFlagPropertyInfo
        .Name = "BackIssuesFlag"
        .ColumnName = "BACK_ISSUES_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Back Issues"
        .Description = "This value property allows for the setting of the Back Issue flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      NewSchema.Add(BackIssuesFlagPropertyInfo)

      ' Audit columns: AddedBy is required, uppercased and limited to 20 characters, while
      ' ChangedBy, AddedOn and ChangedOn set no IsRequired.
      Dim AddedByPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With AddedByPropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      NewSchema.Add(AddedByPropertyInfo)
      Dim AddedOnPropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With AddedOnPropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      NewSchema.Add(AddedOnPropertyInfo)
      Dim ChangedByPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With ChangedByPropertyInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      NewSchema.Add(ChangedByPropertyInfo)
      Dim ChangedOnPropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With ChangedOnPropertyInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      NewSchema.Add(ChangedOnPropertyInfo)
      ' ConcurrencyId shares the 0 to 999999999999 range of the NUMERIC_ID columns but has its own
      ' TypeRef and no IsRequired.
      Dim ConcurrencyIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With ConcurrencyIdPropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      NewSchema.Add(ConcurrencyIdPropertyInfo)

      ' OptedOut defaults to False. OptedOutDate is a separate column with no default, and the
      ' schema links neither to the other.
      Dim OptedOutPropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With OptedOutPropertyInfo
        .Name = "OptedOut"
        .ColumnName = "OPTED_OUT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Opted Out"
        .Description = "OptedOut is used to allow user to opt out of a Member benfit subscription."
        .IsValueType = True
        .DefaultValue = False

        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      NewSchema.Add(OptedOutPropertyInfo)

      Dim OptedOutDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With OptedOutDatePropertyInfo
        .Name = "OptedOutDate"
        .ColumnName = "OPTED_OUT_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Opted Out Date"
        .Description = "OptedOutDate records the day the user opted out of a Membership Subscription benefit"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      NewSchema.Add(OptedOutDatePropertyInfo)

      Dim CommentsPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With CommentsPropertyInfo
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)

        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "Comments to note down any info on the membership benfit subscription"
        .IsValueType = True

        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      NewSchema.Add(CommentsPropertyInfo)

      ' This date, TransferFromToProductId and TransferPrintDigitalCode further down are the three
      ' columns describing a transfer. None of them is required.
      Dim TransferPrintDigitalDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With TransferPrintDigitalDatePropertyInfo
        .Name = "TransferPrintDigitalDate"
        .ColumnName = "TRANSFER_PRINT_DIGITAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Transfer Print Digital Date"
        .Description = "TransferPrintDigitalDate date on which the subscription edition was transfered to an alternate subscription edition"
        .IsValueType = True

        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      NewSchema.Add(TransferPrintDigitalDatePropertyInfo)

      ' Uses NUMERIC_ID like SubProductId, but sets no range and no IsRequired.
      Dim TransferFromToProductIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With TransferFromToProductIdPropertyInfo
        .Name = "TransferFromToProductId"
        .ColumnName = "TRANSFER_FROM_TO_PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Transfer From To ProductId"
        .Description = "TransferFromToProductId When USer switches from Digital media to Printmedia  or visa versa the Product Id from and To are stored as refrence  "
        .IsValueType = True

        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      NewSchema.Add(TransferFromToProductIdPropertyInfo)


      ' The property name differs from its column SUB_EMAIL_NOTIFICATION_DIGITAL_ISSUE_FLAG, so
      ' the table side must go through ColumnName rather than Name.
      Dim EmailNotificationForDigitalSubscriptionFlagPropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With EmailNotificationForDigitalSubscriptionFlagPropertyInfo
        .Name = "EmailNotificationForDigitalSubscriptionFlag"
        .ColumnName = "SUB_EMAIL_NOTIFICATION_DIGITAL_ISSUE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Opt in for  Email Notification"
        .Description = "EmailNotificationForDigitalSubscriptionFlag set to true when user opts for email notification of digital subscription"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      NewSchema.Add(EmailNotificationForDigitalSubscriptionFlagPropertyInfo)
#End Region

#Region " Code properties "
      ' Code properties take a lookup class as their Type instead of a primitive. Each
      ' CodeParameter's third argument is True where the second names a column of this table
      ' (sub_product_id, sub_rate_structure). It is False where the second is a fixed value (CUS,
      ' ADDRESS_TYPE, SHIP_VIA).
      Dim SubRateStructurePropertyInfo As New API.Core.CodePropertyInfo
      With SubRateStructurePropertyInfo
        .Name = "SubRateStructure"
        .ColumnName = "SUB_RATE_STRUCTURE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.OrderDetailRateStructure)
        .Caption = "Rate Structure"
        .Description = "This code property displays the Sub Rate Structure."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' The rate structure lookup is parameterized by this row's sub_product_id column.
        .Parameters.Add(New API.Core.CodeParameter("product_id", "sub_product_id", True))
      End With
      NewSchema.Add(SubRateStructurePropertyInfo)
      Dim SubRateCodePropertyInfo As New API.Core.CodePropertyInfo
      With SubRateCodePropertyInfo
        .Name = "SubRateCode"
        .ColumnName = "SUB_RATE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.OrderRateCode)

        .Caption = "Rate Code"
        .Description = "This code property displays the SubRate code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' SubRateCode takes two row-bound parameters, the product and the rate structure, so its
        ' lookup depends on both SubProductId and SubRateStructure.
        .Parameters.Add(New API.Core.CodeParameter("product_id", "sub_product_id", True))
        .Parameters.Add(New API.Core.CodeParameter("rate_structure", "sub_rate_structure", True))

      End With
      NewSchema.Add(SubRateCodePropertyInfo)


      Dim AddressTypeCodePropertyInfo As New API.Core.CodePropertyInfo
      With AddressTypeCodePropertyInfo
        .Name = "AddressTypeCode"
        .ColumnName = "ADDRESS_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Address Type"
        .Description = "This code property displays the Address Type code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' Narrowed by two fixed values, subsystem CUS and type ADDRESS_TYPE. AddressTypeCode is
        ' required and is also a join column of CustomerAddressDetailInfo.
        .Parameters.Add(New API.Core.CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
      End With
      NewSchema.Add(AddressTypeCodePropertyInfo)
      Dim ShipViaCodePropertyInfo As New API.Core.CodePropertyInfo
      With ShipViaCodePropertyInfo
        .Name = "ShipViaCode"
        .ColumnName = "SHIP_VIA_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Ship-Via"
        .Description = "This code property displays the Ship-Via code."

        .AccessModifier = AccessModifiers.Public
        ' ShipViaCode passes only a type parameter, without the Subsystem parameter
        ' AddressTypeCode uses, and is not required.
        .Parameters.Add(New API.Core.CodeParameter("Type", "SHIP_VIA", False))
      End With
      NewSchema.Add(ShipViaCodePropertyInfo)

      Dim TransferPrintDigitalCodePropertyInfo As New API.Core.CodePropertyInfo
      With TransferPrintDigitalCodePropertyInfo
        .Name = "TransferPrintDigitalCode"
        .ColumnName = "TRANSFER_PRINT_DIGITAL_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Transfer Print Digita lCode"
        .Description = "TransferPrintDigital is set to indicate if the product is transfer from a alternate subscription edition and to a subscription "


        .AccessModifier = AccessModifiers.Public
        ' Fixed type TRANSFER_PRINT_DIGITAL, with N as the default value.
        .Parameters.Add(New API.Core.CodeParameter("TYPE", "TRANSFER_PRINT_DIGITAL", False))
        .DefaultValue = "N"

      End With
      NewSchema.Add(TransferPrintDigitalCodePropertyInfo)


#End Region

#Region " List properties "

      ' Each list property relates an item to at most one target object, which may be absent
      ' (MinOccurs 0, MaxOccurs 1, OneToOne). Each RelationshipPair maps a property here to one on
      ' the target; Customer matches on MasterCustomerId and SubCustomerId.
      Dim CustomerListPropertyInfo As New API.Core.ListPropertyInfo
      With CustomerListPropertyInfo
        .Name = "Customer"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Public

      End With
      NewSchema.Add(CustomerListPropertyInfo)

      Dim ProductListPropertyInfo As New API.Core.ListPropertyInfo
      With ProductListPropertyInfo
        .Name = "Product"
        .Type = GetType(API.ProductInfo.IProduct)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the product."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Product is the one pair whose two names differ: this row's SubProductId matches the
        ' product's ProductId.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubProductId", "ProductId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Public

      End With
      NewSchema.Add(ProductListPropertyInfo)
      Dim CustomerAddressDetailInfoList As New API.Core.ListPropertyInfo
      With CustomerAddressDetailInfoList
        .Name = "CustomerAddressDetailInfo"
        .Type = GetType(API.CustomerInfo.ICustomerAddressDetail)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "CustomerAddressDetailInfo"
        .Description = "This list property displays the customer address detail"
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerAddressDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The address detail match uses all four values, including CustomerAddressId and
        ' AddressTypeCode, which are not part of this table's key.
        .Relationship.Add(New API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.Add(New API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.Add(New API.Core.RelationshipPair("AddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.Add(New API.Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(CustomerAddressDetailInfoList)

      Dim OrderDetailList As New API.Core.ListPropertyInfo
      With OrderDetailList
        .Name = "OrderDetail"
        .Type = GetType(API.OrderInfo.IOrderDetail)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "OrderDetail"
        .Description = ""
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' OrderDetail joins only on the first two key columns, order number and line. Every
        ' subscription on the same order line therefore points to the same detail.
        .Relationship.Add(New API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.Add(New API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.SiblingPeers))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(OrderDetailList)


      Dim MembershipAssociateInfoList As New API.Core.ListPropertyInfo
      With MembershipAssociateInfoList
        .Name = "MembershipAssociateInfo"
        .Type = GetType(API.OrderInfo.IOrderMembershipAssociate)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = ""
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMembershipAssociates)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' These pairs pass no ValuePropogationFlags argument. Every other relationship in this
        ' schema passes SiblingPeers.
        .Relationship.Add(New API.Core.RelationshipPair("OrderNumber", "OrderNumber", True))
        .Relationship.Add(New API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True))
        .Relationship.Add(New API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
        .Relationship.Add(New API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(MembershipAssociateInfoList)

#End Region

#Region " Non-persistent properties "

      ' Non-persistent properties set neither ColumnName nor TypeRef, so they have no column in
      ' ORDER_MBR_SUBSCRIPTION. They are still declared as DataProperty, so the missing ColumnName
      ' is what sets them apart.
      Dim SubscriptionProductNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With SubscriptionProductNamePropertyInfo
        .Name = "SubscriptionProductName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Subscription Product Name"
        .Description = "This transient property displays the subscription product name."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public

      End With
      NewSchema.Add(SubscriptionProductNamePropertyInfo)

      Dim CustomerNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With CustomerNamePropertyInfo
        .Name = "CustomerName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Customer Name "
        .Description = "This transient property displays the customer name."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(CustomerNamePropertyInfo)

      ' Boolean with no column and no default, so it starts from whatever the item holds rather
      ' than a schema value.
      Dim IsMarkedForDeletePropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With IsMarkedForDeletePropertyInfo
        .Name = "IsMarkedForDelete"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "IsMarkedForDelete"
        .Description = "IsMarkedForDelete when an object is mnarked for delete system removes the object from the collection"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(IsMarkedForDeletePropertyInfo)

      Dim DigitalSubscriptionEmailAddressInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With DigitalSubscriptionEmailAddressInfo
        .Name = "DigitalSubscriptionEmailAddress"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Digital Subscription Email Address"
        .Description = "DigitalSubscriptionEmailAddress displays the email address to which the digital subscription would be sent"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      NewSchema.Add(DigitalSubscriptionEmailAddressInfo)

      Dim RefreshDigitalEmailAddressInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With RefreshDigitalEmailAddressInfo
        .Name = "RefreshDigitalEmailAddress"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Refresh Digital Email Address"
        .Description = "RefreshDigitalEmailAddress when set to true refreshes the email address from the database"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public

      End With
      NewSchema.Add(RefreshDigitalEmailAddressInfo)

      Dim IsActiveMembershipAssociatePropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With IsActiveMembershipAssociatePropertyInfo
        .Name = "IsActiveMembershipAssociate"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Is Active Membership Associate"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        ' IsActiveMembershipAssociate is the only non-persistent property with a default, True.
        .DefaultValue = True
      End With
      NewSchema.Add(IsActiveMembershipAssociatePropertyInfo)


#End Region

      ' The schema is added to Schemas only after every property is in place, so it never appears
      ' there half built.
      Schemas.Add(NewSchema)
    End Sub
#End Region
  End Class
End Namespace
