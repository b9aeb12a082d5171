' Wraps one membership subscription line of an order as a BusinessObject and exposes it through
' IOrderMembershipSubscription. Almost every property is a thin pass-through: the getter calls the
' base Getter with a string key and the setter calls Setter with the same key, so storage and
' loading stay in the base class. Code-valued fields come in pairs. One is an ICode property; the
' other is a hidden String twin that reads the same key and turns text back into a code through
' the current code's List. A few values live in Friend fields that other code in the assembly
' fills directly. PropertyDescriptors returns the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace OrderInfo

    ''' <summary>
    ''' Serializable marks instances for runtime serialization; the SerializationInfo constructor
    ''' below hands the stored data to the base class to rebuild state.
    ''' </summary>
    <Serializable()> <DescriptionAttribute("Order Membership Subscription")> _
    Public Class OrderMembershipSubscription
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription


#Region " Constructors "

        ''' <summary>
        ''' Used when no container, row or schema is at hand; all initial state comes from the base
        ''' default constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Places the object in a collection with no backing row; passing Nothing for the row
        ''' leaves values to whatever the base class gives when no DataRow exists.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its collection, so the key-based Getter
        ''' calls read from that row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, without a containing collection.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Follows the signature .NET uses to rebuild serialized objects and only forwards to the
        ''' base; this body sets none of the Friend fields declared below.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Fields "

        ''' <summary>
        ''' Backs SubscriptionProductName, which has no setter, so it changes only when code in the
        ''' same assembly writes this Friend field; starting at String.Empty makes the property
        ''' return an empty string rather than Nothing until assigned.
        ''' </summary>
        Friend _SubscriptionProductName As String = String.Empty

        ''' <summary>
        ''' Backs CustomerName, filled the same way; CustomerName has no Implements clause, so a
        ''' caller holding only IOrderMembershipSubscription cannot read it.
        ''' </summary>
        Friend _CustomerName As String = String.Empty

        ''' <summary>
        ''' False until assembly code sets it; read through IsActiveMembershipAssociate, which is
        ''' also outside the interface.
        ''' </summary>
        Friend _IsActiveMembershipAssociate As Boolean

#End Region

#Region " Properties "

        ''' <summary>
        ''' Reports OrderMembershipSubscriptions as the collection type for this object through the
        ''' base class's overridable ContainerType.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(OrderMembershipSubscriptions)
            End Get
        End Property

        ''' <summary>
        ''' Pattern shared by most properties: the key string passed to Getter and Setter must match
        ''' the name the base storage uses, so renaming a property without changing its key, or the
        ''' reverse, cuts it off from its stored value.
        ''' </summary>
        Public Overridable Property [OrderNumber]() As System.String Implements IOrderMembershipSubscription.OrderNumber
            Get
                Return Me.Getter(Of System.String)("OrderNumber")
            End Get
            Set(ByVal Value As System.String)
                Me.Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property [OrderLineNumber]() As System.Int32 Implements IOrderMembershipSubscription.OrderLineNumber
            Get
                Return Me.Getter(Of System.Int32)("OrderLineNumber")
            End Get
            Set(ByVal Value As System.Int32)
                Me.Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property [MasterCustomerId]() As System.String Implements IOrderMembershipSubscription.MasterCustomerId
            Get
                Return Me.Getter(Of System.String)("MasterCustomerId")
            End Get
            Set(ByVal Value As System.String)
                Me.Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property [SubCustomerId]() As System.Int32 Implements IOrderMembershipSubscription.SubCustomerId
            Get
                Return Me.Getter(Of System.Int32)("SubCustomerId")
            End Get
            Set(ByVal Value As System.Int32)
                Me.Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property [SubProductId]() As System.Int64 Implements IOrderMembershipSubscription.SubProductId
            Get
                Return Me.Getter(Of System.Int64)("SubProductId")
            End Get
            Set(ByVal Value As System.Int64)
                Me.Setter("SubProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stores a full ICode object under the key, while SubRateStructureString below exposes the
        ''' same key as text.
        ''' </summary>
        Public Overridable Property [SubRateStructure]() As CALNENIX.API.Core.ICode Implements IOrderMembershipSubscription.SubRateStructure
            Get
                Return Me.Getter(Of CALNENIX.API.Core.ICode)("SubRateStructure")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("SubRateStructure", Value)
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) keeps this twin out of property browsers, and it is not listed in the
        ''' PropertyDescriptors ordering array either.
        ''' </summary>
        <Browsable(False)> Public Property [SubRateStructureString]() As System.String Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.SubRateStructureString
            Get
                ' Reads the SubRateStructure key through the two-argument Getter overload with
                ' True, returning text instead of the ICode object.
                Return Me.Getter(Of System.String)("SubRateStructure", True)
            End Get
            Set(ByVal Value As System.String)
                ' Converts text to a code by asking the current SubRateStructure's List for the
                ' entry matching Value, calling ToCodeObject and assigning through the typed
                ' property so the Setter path runs; the current code must not be Nothing, because
                ' its List is the lookup source.
                Me.SubRateStructure = Me.SubRateStructure.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property [SubRateCode]() As CALNENIX.API.Core.ICode Implements IOrderMembershipSubscription.SubRateCode
            Get
                Return Me.Getter(Of CALNENIX.API.Core.ICode)("SubRateCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("SubRateCode", Value)
            End Set
        End Property

        <Browsable(False)> Public Property [SubRateCodeString]() As System.String Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.SubRateCodeString
            Get
                Return Me.Getter(Of System.String)("SubRateCode", True)
            End Get
            Set(ByVal Value As System.String)
                ' Same text-to-code conversion, using the List of the current SubRateCode as the
                ' lookup source.
                Me.SubRateCode = Me.SubRateCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property [CustomerAddressId]() As System.Int64 Implements IOrderMembershipSubscription.CustomerAddressId
            Get
                Return Me.Getter(Of System.Int64)("CustomerAddressId")
            End Get
            Set(ByVal Value As System.Int64)
                Me.Setter("CustomerAddressId", Value)
            End Set
        End Property

        Public Overridable Property [AddressTypeCode]() As CALNENIX.API.Core.ICode Implements IOrderMembershipSubscription.AddressTypeCode
            Get
                Return Me.Getter(Of CALNENIX.API.Core.ICode)("AddressTypeCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("AddressTypeCode", Value)
            End Set
        End Property

        <Browsable(False)> Public Property [AddressTypeCodeString]() As System.String Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.AddressTypeCodeString
            Get
                Return Me.Getter(Of System.String)("AddressTypeCode", True)
            End Get
            Set(ByVal Value As System.String)
                ' Same conversion for AddressTypeCode; the current AddressTypeCode supplies the
                ' List.
                Me.AddressTypeCode = Me.AddressTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property [OrderQuantity]() As System.Int64 Implements IOrderMembershipSubscription.OrderQuantity
            Get
                Return Me.Getter(Of System.Int64)("OrderQuantity")
            End Get
            Set(ByVal Value As System.Int64)
                Me.Setter("OrderQuantity", Value)
            End Set
        End Property

        Public Overridable Property [BackIssuesFlag]() As System.Boolean Implements IOrderMembershipSubscription.BackIssuesFlag
            Get
                Return Me.Getter(Of System.Boolean)("BackIssuesFlag")
            End Get
            Set(ByVal Value As System.Boolean)
                Me.Setter("BackIssuesFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy through ConcurrencyId have no Set block, so this class never writes them; their
        ''' values come only from the base storage.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy]() As System.String Implements IOrderMembershipSubscription.AddedBy
            Get
                Return Me.Getter(Of System.String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property [AddedOn]() As System.DateTime Implements IOrderMembershipSubscription.AddedOn
            Get
                Return Me.Getter(Of System.DateTime)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property [ChangedBy]() As System.String Implements IOrderMembershipSubscription.ChangedBy
            Get
                Return Me.Getter(Of System.String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property [ChangedOn]() As System.DateTime Implements IOrderMembershipSubscription.ChangedOn
            Get
                Return Me.Getter(Of System.DateTime)("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property [ConcurrencyId]() As System.Int64 Implements IOrderMembershipSubscription.ConcurrencyId
            Get
                Return Me.Getter(Of System.Int64)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Customer and Product are read-only objects fetched by key through Getter; nothing in
        ''' this class assigns them.
        ''' </summary>
        Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMembershipSubscription.Customer
            Get
                Return Me.Getter(Of CALNENIX.API.CustomerInfo.ICustomer)("Customer")
            End Get
        End Property

        Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements IOrderMembershipSubscription.Product
            Get
                Return Me.Getter(Of CALNENIX.API.ProductInfo.IProduct)("Product")
            End Get
        End Property

        Public Overridable Property [ShipViaCode]() As CALNENIX.API.Core.ICode Implements IOrderMembershipSubscription.ShipViaCode
            Get
                Return Me.Getter(Of CALNENIX.API.Core.ICode)("ShipViaCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("ShipViaCode", Value)
            End Set
        End Property

        <Browsable(False)> Public Property [ShipViaCodeString]() As System.String Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.ShipViaCodeString
            Get
                Return Me.Getter(Of System.String)("ShipViaCode", True)
            End Get
            Set(ByVal Value As System.String)
                ' Same conversion for ShipViaCode, looked up in the List of the current
                ' ShipViaCode.
                Me.ShipViaCode = Me.ShipViaCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Returns the Friend field rather than calling Getter, so this value sits outside the
        ''' key-based storage used by the other properties.
        ''' </summary>
        Public Overridable ReadOnly Property SubscriptionProductName() As String Implements IOrderMembershipSubscription.SubscriptionProductName
            Get
                Return _SubscriptionProductName
            End Get
        End Property

        ''' <summary>
        ''' Field-backed like SubscriptionProductName, but without an Implements clause.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerName() As String
            Get
                Return _CustomerName
            End Get
        End Property

        ''' <summary>
        ''' Fetched under its own key, separate from the numeric CustomerAddressId; this class does
        ''' not tie the two together.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.CustomerAddressDetailInfo
            Get
                Return Me.Getter(Of CALNENIX.API.CustomerInfo.ICustomerAddressDetail)("CustomerAddressDetailInfo")
            End Get
        End Property

        ''' <summary>
        ''' OptedOut and OptedOutDate use separate keys; setting one here does not change the other.
        ''' </summary>
        Public Overridable Property [OptedOut]() As System.Boolean Implements IOrderMembershipSubscription.OptedOut
            Get
                Return Me.Getter(Of System.Boolean)("OptedOut")
            End Get
            Set(ByVal Value As System.Boolean)
                Me.Setter("OptedOut", Value)
            End Set
        End Property

        Public Overridable Property [OptedOutDate]() As System.DateTime Implements IOrderMembershipSubscription.OptedOutDate
            Get
                Return Me.Getter(Of System.DateTime)("OptedOutDate")
            End Get
            Set(ByVal Value As System.DateTime)
                Me.Setter("OptedOutDate", Value)
            End Set
        End Property

        Public Overridable Property [Comments]() As System.String Implements IOrderMembershipSubscription.Comments
            Get
                Return Me.Getter(Of System.String)("Comments")
            End Get
            Set(ByVal Value As System.String)
                Me.Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property [TransferPrintDigitalDate]() As System.DateTime Implements IOrderMembershipSubscription.TransferPrintDigitalDate
            Get
                Return Me.Getter(Of System.DateTime)("TransferPrintDigitalDate")
            End Get
            Set(ByVal Value As System.DateTime)
                Me.Setter("TransferPrintDigitalDate", Value)
            End Set
        End Property

        Public Overridable Property [TransferFromToProductId]() As System.Int64 Implements IOrderMembershipSubscription.TransferFromToProductId
            Get
                Return Me.Getter(Of System.Int64)("TransferFromToProductId")
            End Get
            Set(ByVal Value As System.Int64)
                Me.Setter("TransferFromToProductId", Value)
            End Set
        End Property

        Public Overridable Property [EmailNotificationForDigitalSubscriptionFlag]() As System.Boolean Implements IOrderMembershipSubscription.EmailNotificationForDigitalSubscriptionFlag
            Get
                Return Me.Getter(Of System.Boolean)("EmailNotificationForDigitalSubscriptionFlag")
            End Get
            Set(ByVal Value As System.Boolean)
                Me.Setter("EmailNotificationForDigitalSubscriptionFlag", Value)
            End Set
        End Property

        Public Overridable Property [TransferPrintDigitalCode]() As CALNENIX.API.Core.ICode Implements IOrderMembershipSubscription.TransferPrintDigitalCode
            Get
                Return Me.Getter(Of CALNENIX.API.Core.ICode)("TransferPrintDigitalCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("TransferPrintDigitalCode", Value)
            End Set
        End Property

        <Browsable(False)> Public Property [TransferPrintDigitalCodeString]() As System.String Implements CALNENIX.API.OrderInfo.IOrderMembershipSubscription.TransferPrintDigitalCodeString
            Get
                Return Me.Getter(Of System.String)("TransferPrintDigitalCode", True)
            End Get
            Set(ByVal Value As System.String)
                ' Same conversion for TransferPrintDigitalCode, looked up in the List of the
                ' current TransferPrintDigitalCode.
                Me.TransferPrintDigitalCode = Me.TransferPrintDigitalCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' OrderDetail has no Implements clause, so it is reachable only through this class type.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
            Get
                Return Me.Getter(Of CALNENIX.API.OrderInfo.IOrderDetail)("OrderDetail")
            End Get
        End Property

        ''' <summary>
        ''' Held only in this object, outside the key-based storage; assigning IsMarkedForDelete
        ''' does not go through Setter. It defaults to False.
        ''' </summary>
        Friend _IsMarkedForDelete As Boolean
        Public Overridable Property [IsMarkedForDelete]() As Boolean Implements IOrderMembershipSubscription.IsMarkedForDelete
            Get
                Return _IsMarkedForDelete
            End Get
            Set(ByVal Value As Boolean)
                _IsMarkedForDelete = Value
            End Set
        End Property

        ''' <summary>
        ''' Starts as String.Empty and is kept in a plain field; the
        ''' EmailNotificationForDigitalSubscriptionFlag key above is stored separately, and this
        ''' class does not link the two.
        ''' </summary>
        Friend _DigitalSubscriptionEmailAddress As String = String.Empty
        Public Overridable Property [DigitalSubscriptionEmailAddress]() As String Implements IOrderMembershipSubscription.DigitalSubscriptionEmailAddress
            Get
                Return _DigitalSubscriptionEmailAddress
            End Get
            Set(ByVal value As String)
                _DigitalSubscriptionEmailAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Boolean field, False by default; within this class only its own getter reads it.
        ''' </summary>
        Friend _RefreshDigitalEmailAddress As Boolean
        Public Overridable Property [RefreshDigitalEmailAddress]() As Boolean Implements IOrderMembershipSubscription.RefreshDigitalEmailAddress
            Get
                Return _RefreshDigitalEmailAddress
            End Get
            Set(ByVal value As Boolean)
                _RefreshDigitalEmailAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Comes from Getter under the MembershipAssociateInfo key, while
        ''' IsActiveMembershipAssociate reads a separate Friend field, so this class does not keep
        ''' the two in step.
        ''' </summary>
        Public Overridable ReadOnly Property MembershipAssociateInfo() As CALNENIX.API.OrderInfo.IOrderMembershipAssociate Implements IOrderMembershipSubscription.MembershipAssociateInfo
            Get
                Return Me.Getter(Of CALNENIX.API.OrderInfo.IOrderMembershipAssociate)("MembershipAssociateInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property IsActiveMembershipAssociate As Boolean
            Get
                Return _IsActiveMembershipAssociate
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Both methods always throw NotImplementedException in this class; they are Overridable,
        ''' so a call succeeds only when a derived type overrides them, as the message directs.
        ''' </summary>
        Public Overridable Function TransferToAlternateEdition() As Boolean Implements IOrderMembershipSubscription.TransferToAlternateEdition
            Throw New NotImplementedException(" TransferToAlternateEdition is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AlternateProductExists() As Boolean Implements IOrderMembershipSubscription.AlternateProductExists
            Throw New NotImplementedException(" AlternateProductExists is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Shared Shadows hides any same-named base member, so a call through
        ''' OrderMembershipSubscription reaches this version and a call through the base type name
        ''' does not. The Properties array fixes the order of 24 key-backed fields; the String
        ''' twins, related objects and field-backed values are not listed.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' NOTE:  Sorting 
            Dim Properties As String() = { _
                                    "OrderNumber", _
                                    "OrderLineNumber", _
                                    "MasterCustomerId", _
                                    "SubCustomerId", _
                                    "SubProductId", _
                                    "SubRateStructure", _
                                    "SubRateCode", _
                                    "CustomerAddressId", _
                                    "AddressTypeCode", _
                                    "OrderQuantity", _
                                    "BackIssuesFlag", _
                                    "AddedBy", _
                                    "AddedOn", _
                                    "ChangedBy", _
                                    "ChangedOn", _
                                    "ConcurrencyId", _
                                    "ShipViaCode", _
                                    "OptedOut", _
                                    "OptedOutDate", _
                                    "Comments", _
                                    "TransferPrintDigitalDate", _
                                    "TransferFromToProductId", _
                                    "EmailNotificationForDigitalSubscriptionFlag", _
                                    "TransferPrintDigitalCode" _
                                    }
            ' Only properties carrying BindableAttribute(True) are requested, so this filter, not
            ' the Properties array, decides which properties come back.
            Dim Attributes As Attribute() = {New BindableAttribute(True)}
            ' Maps the interface to an API type through App before asking the type cache, so the
            ' result describes whatever type App returns for IOrderMembershipSubscription, which
            ' need not be this class.
            Dim propCol = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMembershipSubscription)), Attributes)
            ' Orders the result by the Properties array: OrderNumber comes first and
            ' OrderLineNumber second, with Comments at position 20 and TransferPrintDigitalCode at
            ' 24.
            Return propCol.Sort(Properties)
        End Function

#End Region

    End Class

End Namespace
