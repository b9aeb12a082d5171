' Wraps one free-shipping rule record as a business object. Its typed properties read and write
' named fields through the base class Getter and Setter, and CType converts each stored Object to
' the declared type, as Option Strict requires. Instances are created empty, attached to a
' collection with or without a DataRow, built from a schema, or rebuilt from serialized data.
' ContainerType names OrderFreeShippings as the owning collection type. The shared
' PropertyDescriptors function gives data-binding code the bindable properties in a fixed order.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace OrderInfo
''' <summary>
''' The Serializable attribute works together with the serialization constructor below so formatters
''' can round-trip instances, and the Description text is what component designers display for the
''' type.
''' </summary>
<Serializable()> _
<Description("Order Free Shipping")> _
Public Class OrderFreeShipping
    Inherits BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderFreeShipping
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing as the row attaches the object to its collection while leaving it
        ' without a backing DataRow.
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' The supplied DataRow becomes the store that Getter and Setter work against for this
        ' instance.
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' Formatters look up this exact signature when rebuilding a serialized instance, so it must
    ''' stay and keep forwarding to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get 
            ' Declares the collection type that holds these objects, so generic base code can
            ' build or check the right container.
            Return GetType(OrderFreeShippings)
        End Get
    End Property


#Region "Public Properties"

        
    ''' <summary>
    ''' The string key passed to Getter and Setter must match the field name exactly, so renaming a
    ''' property without its key breaks the mapping; a Nothing value converts to a Nothing String.
    ''' </summary>
    Public Overridable Property FreeShippingId() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.FreeShippingId
        Get 
            Return CType(Getter("FreeShippingId"), String)
        End Get
        Set 
            Setter("FreeShippingId", Value)

        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.OrganizationId
        Get 
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set 
            Setter("OrganizationId", Value)

        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.OrganizationUnitId
        Get 
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set 
            Setter("OrganizationUnitId", Value)

        End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.Description
        Get 
            Return CType(Getter("Description"), String)
        End Get
        Set 
            Setter("Description", Value)

        End Set
    End Property

    ''' <summary>
    ''' Has no setter, so neither this class nor the interface lets callers change the flag; a
    ''' Nothing value from Getter converts to False.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ActiveFlag
        Get 
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' CType turns a Nothing value into the default Date, so an unset validity bound reads as the
    ''' minimum date rather than failing.
    ''' </summary>
    Public Overridable Property ValidFromDate() As Date Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ValidFromDate
        Get 
            Return CType(Getter("ValidFromDate"), Date)
        End Get
        Set 
            Setter("ValidFromDate", Value)

        End Set
    End Property

    Public Overridable Property ValidToDate() As Date Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ValidToDate
        Get 
            Return CType(Getter("ValidToDate"), Date)
        End Get
        Set 
            Setter("ValidToDate", Value)

        End Set
    End Property

    Public Overridable Property MembersOnlyFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.MembersOnlyFlag
        Get 
            Return CType(Getter("MembersOnlyFlag"), Boolean)
        End Get
        Set 
            Setter("MembersOnlyFlag", Value)

        End Set
    End Property

    Public Overridable Property MarketCodeOnlyFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.MarketCodeOnlyFlag
        Get 
            Return CType(Getter("MarketCodeOnlyFlag"), Boolean)
        End Get
        Set 
            Setter("MarketCodeOnlyFlag", Value)

        End Set
    End Property

    Public Overridable Property CouponOnlyFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.CouponOnlyFlag
        Get 
            Return CType(Getter("CouponOnlyFlag"), Boolean)
        End Get
        Set 
            Setter("CouponOnlyFlag", Value)

        End Set
    End Property

    ''' <summary>
    ''' Stored as Decimal to keep money exact; a Nothing value converts to 0.
    ''' </summary>
    Public Overridable Property OrderTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.OrderTotalAmount
        Get 
            Return CType(Getter("OrderTotalAmount"), Decimal)
        End Get
        Set 
            Setter("OrderTotalAmount", Value)

        End Set
    End Property

    Public Overridable Property MembersOnlyOrderTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.MembersOnlyOrderTotalAmount
        Get 
            Return CType(Getter("MembersOnlyOrderTotalAmount"), Decimal)
        End Get
        Set 
            Setter("MembersOnlyOrderTotalAmount", Value)

        End Set
    End Property

    Public Overridable Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.AddedBy
        Get 
            Return CType(Getter("AddedBy"), String)
        End Get
        Set 
            Setter("AddedBy", Value)

        End Set
    End Property

    Public Overridable Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.AddedOn
        Get 
            Return CType(Getter("AddedOn"), Date)
        End Get
        Set 
            Setter("AddedOn", Value)

        End Set
    End Property

    Public Overridable Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ChangedBy
        Get 
            Return CType(Getter("ChangedBy"), String)
        End Get
        Set 
            Setter("ChangedBy", Value)

        End Set
    End Property

    Public Overridable Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ChangedOn
        Get 
            Return CType(Getter("ChangedOn"), Date)
        End Get
        Set 
            Setter("ChangedOn", Value)

        End Set
    End Property

    ''' <summary>
    ''' A Nothing value converts to 0 here, the same as an explicit zero.
    ''' </summary>
    Public Overridable Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.ConcurrencyId
        Get 
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
        Set 
            Setter("ConcurrencyId", Value)

        End Set
    End Property

    ''' <summary>
    ''' Read-only and cast to the interface, so CType throws InvalidCastException if the stored
    ''' object does not implement it; it is absent from the descriptor order list below.
    ''' </summary>
    Public Overridable ReadOnly Property OrgUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit Implements CALNENIX.API.OrderInfo.IOrderFreeShipping.OrgUnitInfo
        Get 
            Return CType(Getter("OrgUnitInfo"), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Builds the property list that binding controls use, filtered to bindable properties and put
    ''' in record order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes(0) As Attribute
        
        ' VB arrays take an upper bound, so 16 gives 17 slots for names 0 through 16; adding a
        ' property means raising the bound as well as adding a name.
        Dim props(16) As String
        ' Only descriptors carrying BindableAttribute(True) pass the filter applied in
        ' GetProperties.
        attributes(0) = New BindableAttribute(True)
        
        props(0) = "FreeShippingId"
        props(1) = "OrganizationId"
        props(2) = "OrganizationUnitId"
        props(3) = "Description"
        props(4) = "ActiveFlag"
        props(5) = "ValidFromDate"
        props(6) = "ValidToDate"
        props(7) = "MembersOnlyFlag"
        props(8) = "MarketCodeOnlyFlag"
        props(9) = "CouponOnlyFlag"
        props(10) = "OrderTotalAmount"
        props(11) = "MembersOnlyOrderTotalAmount"
        props(12) = "AddedBy"
        props(13) = "AddedOn"
        props(14) = "ChangedBy"
        props(15) = "ChangedOn"
        props(16) = "ConcurrencyId"
        ' Sort puts the named descriptors first in the array's order, and any descriptor not
        ' listed that survived the filter comes after them.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderFreeShipping)), attributes).Sort(props)
    End Function

End Class
End Namespace
