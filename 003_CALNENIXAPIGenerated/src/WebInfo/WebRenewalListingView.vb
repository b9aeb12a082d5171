' Represents one row of a web membership renewal listing as a mostly read-only business object.
' Each column-backed property reads its value from the inherited Getter by name and casts it to
' the type the interface declares; ActualAmount is the one such property that also writes back
' through Setter. The currency symbol and precision are kept in plain fields outside that
' name-based store, so a caller has to assign them after the object is built. ContainerType ties
' the item to its list type. The Shared PropertyDescriptors builds an ordered set of bindable
' properties for UI binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Legacy
Imports CALNENIX.Enumerations

Namespace WebInfo
''' <summary>
''' Callers work against IWebRenewalListingView; PropertyDescriptors finds the concrete type through
''' App.GetAPITypeForInterface on that interface rather than by naming this class.
''' </summary>
<Serializable()> <ComponentModel.Description("Web Membership Renewals View")> Public Class WebRenewalListingView
    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.IWebRenewalListingView

#Region "Private Fields"
    ''' <summary>
    ''' Backing field for CurrencySymbol, declared Friend so code in the same assembly can set it
    ''' directly. It starts as String.Empty rather than Nothing, so reading it before anything is
    ''' assigned gives an empty string.
    ''' </summary>
    Friend _CurrencySymbol As String = String.Empty
    ''' <summary>
    ''' Held as a String, not a number, and empty until set; nothing in this class parses or checks
    ''' it.
    ''' </summary>
    Friend _CurrencyPrecision As String = String.Empty
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Every constructor only forwards to the matching BusinessObject overload: empty, owned by a
    ''' collection, owned and filled from a DataRow, built from a schema, or rebuilt from
    ''' SerializationInfo and StreamingContext.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Overriden Properties "

    ''' <summary>
    ''' Reports WebRenewalListingViewList as the list type that holds these items.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(WebRenewalListingViewList)
        End Get
    End Property

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Each value property reads by a string name passed to Getter, so that string must match the
    ''' property's own name; a misspelling still compiles.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrderNumber
        Get
            Return CType(Getter("OrderNumber"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrderLineNumber
        Get
            ' If Getter returns Nothing, CType gives 0 for Decimal, Long and Integer properties
            ' instead of raising an error, while the String properties return Nothing.
            Return CType(Getter("OrderLineNumber"), Decimal)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrderQuantity
        Get
            Return CType(Getter("OrderQuantity"), Long)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property BaseAmount() As Decimal Implements CALNENIX.API.WebInfo.IWebRenewalListingView.BaseAmount
        Get
            Return CType(Getter("BaseAmount"), Decimal)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property BillMasterCustomerID() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.BillMasterCustomerID
        Get
            Return CType(Getter("BillMasterCustomerID"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property ShipMasterCustomerID() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.ShipMasterCustomerID
        Get
            Return CType(Getter("ShipMasterCustomerID"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property BillSubCustomerID() As Integer Implements CALNENIX.API.WebInfo.IWebRenewalListingView.BillSubCustomerID
        Get
            Return CType(Getter("BillSubCustomerID"), Integer)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property ShipSubCustomerID() As Integer Implements CALNENIX.API.WebInfo.IWebRenewalListingView.ShipSubCustomerID
        Get
            Return CType(Getter("ShipSubCustomerID"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' The only column-backed property here with Public access and a setter; Setter and Getter use
    ''' the same name, so both strings must be changed together.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)>
    Public Overridable Property [ActualAmount]() As Decimal Implements CALNENIX.API.WebInfo.IWebRenewalListingView.Actualamount
        Get
            Return CType(Getter("ActualAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("ActualAmount", Value)
        End Set
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrderDate() As DateTime Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrderDate
        Get
            Return CType(Getter("OrderDate"), DateTime)
        End Get
    End Property


    ''' <summary>
    ''' An ObjectReference, not a ValueProperty: the getter returns the linked order master cast to
    ''' IOrderMasters, and its name is absent from the list in PropertyDescriptors.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ObjectReference, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property OrderMasterInfo() As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.WebInfo.IWebRenewalListingView.OrderMasterInfo
        Get
            Return CType(Getter("OrderMasterInfo"), CALNENIX.API.OrderInfo.IOrderMasters)
        End Get
    End Property

    ''' <summary>
    ''' This property and CurrencyPrecision bypass Getter and Setter and carry no PropertyInfo
    ''' attribute, so they return only what a caller assigned.
    ''' </summary>
    Public Overridable Property CurrencySymbol As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.CurrencySymbol
        Get
            Return _CurrencySymbol
        End Get
        Set(ByVal value As String)
            _CurrencySymbol = value
        End Set
    End Property

    Public Overridable Property CurrencyPrecision As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.CurrencyPrecision
        Get
            Return _CurrencyPrecision
        End Get
        Set(ByVal value As String)
            _CurrencyPrecision = value
        End Set
    End Property
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.WebInfo.IWebRenewalListingView.Subsystem
        Get
            Return CType(Getter("Subsystem"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)>
    Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.WebInfo.IWebRenewalListingView.ProductId
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
    End Property
#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Takes the properties of the type mapped to IWebRenewalListingView that carry
    ''' BindableAttribute(True), then orders them by the names listed below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' An upper bound of 15 gives 16 slots, indices 0 to 15; adding a name means raising this
        ' bound, or the new assignment throws IndexOutOfRangeException.
        Dim aProperties(15) As String
        Dim aAttributes(0) As Attribute
        Dim oProps As ComponentModel.PropertyDescriptorCollection

        aProperties(0) = "OrganizationId"
        aProperties(1) = "OrganizationUnitId"
        aProperties(2) = "OrderNumber"
        aProperties(3) = "OrderLineNumber"
        aProperties(4) = "Description"
        aProperties(5) = "OrderQuantity"
        aProperties(6) = "BaseAmount"
        aProperties(7) = "BillMasterCustomerID"
        aProperties(8) = "ShipMasterCustomerID"
        aProperties(9) = "CurrencyCode"
        aProperties(10) = "BillSubCustomerID"
        aProperties(11) = "ShipSubCustomerID"
        aProperties(12) = "ActualAmount"
        aProperties(13) = "OrderDate"
        aProperties(14) = "Subsystem"
        aProperties(15) = "ProductId"
        aAttributes(0) = New ComponentModel.BindableAttribute(True)
        ' The type comes from the interface mapping, so whichever type App maps to
        ' IWebRenewalListingView supplies the descriptors.
        oProps = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebRenewalListingView)), aAttributes)

        ' Sort places descriptors in the array's order first and the rest after them by the
        ' default comparison. Names not in the array, such as OrderMasterInfo or CurrencySymbol,
        ' therefore come after ProductId if they pass the Bindable filter.
        Return oProps.Sort(aProperties)

    End Function

#End Region



End Class
End Namespace
