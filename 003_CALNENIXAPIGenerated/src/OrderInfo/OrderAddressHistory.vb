' Exposes one order address history record as typed properties on a business object base, each
' reading or writing one named field through the inherited Getter and Setter. Instances are built
' empty, attached to a container collection with or without a DataRow, from a schema, or from
' serialized data, and ContainerType names OrderAddressHistories as the collection they belong in.
' The two code fields also get string views that route through their typed code properties. The
' shared PropertyDescriptors method returns bindable descriptors for the API type mapped to
' IOrderAddressHistory, ordered to match the fields declared here.
Namespace OrderInfo

<Serializable> _
<System.ComponentModel.Description("Order Address History")> _
Public Class OrderAddressHistory
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderAddressHistory

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' No DataRow is handed to the base here; Nothing is passed in its place, unlike the
        ' overload below that supplies one.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Needed by the Serializable attribute so a serialized instance can be rebuilt; all state
        ' restoration is left to the base constructor.
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds these records, matching the
            ' IBusinessObjectCollection passed to the container constructors.
            Return GetType(OrderAddressHistories)
        End Get
    End Property


    Public Overridable Property OrderAddressHistoryId() As Long Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.OrderAddressHistoryId
        Get
            ' Getter returns an object keyed by field name; CType narrows it to Long, and a
            ' Nothing result becomes 0 under VB conversion rules.
            Return CType(Getter("OrderAddressHistoryId"), Long)
        End Get
        Set(value As Long)
            Setter("OrderAddressHistoryId", value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(value As String)
            Setter("MasterCustomerId", value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(value As Integer)
            Setter("SubCustomerId", value)
        End Set
    End Property

    Public Overridable Property CustomerAddressId() As Long Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.CustomerAddressId
        Get
            Return CType(Getter("CustomerAddressId"), Long)
        End Get
        Set(value As Long)
            Setter("CustomerAddressId", value)
        End Set
    End Property

    Public Overridable Property AddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddressTypeCode
        Get
            ' The stored value is cast to ICode, so whatever Getter holds for this field must be
            ' an ICode or Nothing.
            Return CType(Getter("AddressTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("AddressTypeCode", value)
        End Set
    End Property

    Public Property AddressTypeCodeString As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddressTypeCodeString
        Get
            ' Reads the same AddressTypeCode field as the typed property, but through the
            ' two-argument Getter overload, and the result is converted to String on return.
            Return Getter("AddressTypeCode", True)
        End Get
        Set(value As String)
            ' The lookup goes through the List of the current AddressTypeCode, so a code object
            ' must already be present; the matched entry is turned into a code object and stored
            ' through the typed setter.
            AddressTypeCode = AddressTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.OrderNumber
        Get
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(value As String)
            Setter("OrderNumber", value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.OrderLineNumber
        Get
            Return CType(Getter("OrderLineNumber"), Integer)
        End Get
        Set(value As Integer)
            Setter("OrderLineNumber", value)
        End Set
    End Property

    Public Overridable Property AddressLabel() As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddressLabel
        Get
            Return CType(Getter("AddressLabel"), String)
        End Get
        Set(value As String)
            Setter("AddressLabel", value)
        End Set
    End Property

    Public Overridable Property AddressUseCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddressUseCode
        Get
            Return CType(Getter("AddressUseCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("AddressUseCode", value)
        End Set
    End Property

    Public Property AddressUseCodeString As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddressUseCodeString
        Get
            ' Same pattern as AddressTypeCodeString: the AddressUseCode field read through the
            ' two-argument Getter and returned as String.
            Return Getter("AddressUseCode", True)
        End Get
        Set(value As String)
            ' Depends on the current AddressUseCode to reach its List, then stores the code object
            ' for value through the typed property.
            AddressUseCode = AddressUseCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property UseDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.UseDate
        Get
            Return CType(Getter("UseDate"), Date)
        End Get
        Set(value As Date)
            Setter("UseDate", value)
        End Set
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddedBy
        Get
            ' AddedBy, AddedOn and ConcurrencyId have no setters here, so callers can only read
            ' what the base already holds for them.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderAddressHistory.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property


    ''' <summary>
    ''' Callers use this to get descriptors without an instance, for example to bind a grid to these
    ''' fields in a fixed column order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim attributes() As System.Attribute
        Dim properties As System.ComponentModel.PropertyDescriptorCollection

        ' Upper bound 12 gives 13 slots, one for each typed field of the record; the two string
        ' views are not listed.
        Dim propertynames(12) As String
        ' One slot is enough, since the only filter applied is the Bindable attribute set below.
        ReDim attributes(0)


        propertynames(0) = "OrderAddressHistoryId"
        propertynames(1) = "MasterCustomerId"
        propertynames(2) = "SubCustomerId"
        propertynames(3) = "CustomerAddressId"
        propertynames(4) = "AddressTypeCode"
        propertynames(5) = "OrderNumber"
        propertynames(6) = "OrderLineNumber"
        propertynames(7) = "AddressLabel"
        propertynames(8) = "AddressUseCode"
        propertynames(9) = "UseDate"
        propertynames(10) = "AddedBy"
        propertynames(11) = "AddedOn"
        propertynames(12) = "ConcurrencyId"


        ' Only properties marked Bindable(True) pass the filter in GetProperties.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)


        ' Descriptors come from the API type registered for the interface, not from this class
        ' directly, so the registered type decides which properties appear.
        properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderAddressHistory)), attributes)


        ' PropertyDescriptorCollection.Sort puts the named properties first in array order, with
        ' OrderAddressHistoryId first and ConcurrencyId last; any descriptor not named follows
        ' after them.
        Return properties.Sort(propertynames)

    End Function

End Class
End Namespace
