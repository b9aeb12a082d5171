' Holds one mapping record that links a ship-via code object and warehouse, organization and
' organization-unit strings to a vendor ship-via code. Every property reads and writes through the
' base class's keyed Getter and Setter, so the stored values live in the base object, which a
' constructor can bind to a container and a DataRow. The audit fields and ConcurrencyId are
' read-only here. A shared method returns the bindable properties in a fixed display order.
#Region "Imports"


Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Shared.Utility
Imports CALNENIX.Shared.Utility.DataSet
Imports CALNENIX.Shared.Utility.Parsing
Imports System.ComponentModel


#End Region

Namespace InventoriedProductInfo

<Serializable()>
<Description("INV610 Shipvia Mapping")>
Public Class INV610ShipviaMapping
    Inherits BusinessObject
    Implements IINV610ShipviaMapping

#Region "Constructors"

    ''' <summary>
    ''' No base constructor is named, so VB implicitly calls the base class's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
        'do nothing here
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing for the row, so the caller supplies only the container and leaves storage
        ' to the base class.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub


    'Construction by serialization
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Pairs with the Serializable attribute so the object can be rebuilt from serialized data.
        ' The base class restores the state.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Tells the base class which collection type holds these objects.
            Return GetType(INV610ShipviaMappings)
        End Get
    End Property

    'This ShipVia code is the personify ship via code from Inv155
    Public Overridable Property PersonifyShipviaCode() As ICode Implements IINV610ShipviaMapping.PersonifyShipviaCode
        Get
            ' CType throws InvalidCastException if the stored value does not implement ICode.
            Return CType(Getter("PersonifyShipviaCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("PersonifyShipviaCode", Value)
        End Set
    End Property

    Public Property PersonifyShipviaCodeString As String Implements IINV610ShipviaMapping.PersonifyShipviaCodeString
        Get
            ' Reads the same PersonifyShipviaCode key as the typed property, through Getter's
            ' two-argument form, so both properties share one stored value.
            Return CStr(Getter("PersonifyShipviaCode", True))
        End Get
        Set(ByVal Value As String)
            ' The current PersonifyShipviaCode must be non-null, because its List is used to
            ' resolve the string into a code object before storing it.
            PersonifyShipviaCode = PersonifyShipviaCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' No setter exists for the audit fields, so this class never changes them. CDate, CStr and
    ''' CLng throw if the stored value cannot be converted.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IINV610ShipviaMapping.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IINV610ShipviaMapping.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IINV610ShipviaMapping.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IINV610ShipviaMapping.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IINV610ShipviaMapping.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    'Warehouse name from personify_IO.personify_io.warehouse
    Public Overridable Property WarehouseId() As String Implements IINV610ShipviaMapping.WarehouseId
        Get
            ' The key string must match the name in PropertyDescriptors' order list. Renaming a
            ' property means updating both.
            Return CStr(Getter("WarehouseId"))
        End Get
        Set(ByVal Value As String)
            Setter("WarehouseId", Value)
        End Set
    End Property

    ' from DM04@Vendor_Shipvia_Codes
    Public Overridable Property VendorShipViaCode() As String Implements IINV610ShipviaMapping.VendorShipViaCode
        Get
            Return CStr(Getter("VendorShipViaCode"))
        End Get
        Set(ByVal Value As String)
            Setter("VendorShipViaCode", Value)
        End Set
    End Property

    'Organization from personify_io.personify_io.organization
    Public Overridable Property OrganizationId() As String Implements IINV610ShipviaMapping.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    'Unit name from personify_io.personify_io.organizationunit
    Public Overridable Property OrganizationUnitId() As String Implements IINV610ShipviaMapping.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


#End Region

#Region "Methods"


    ''' <summary>
    ''' Shared, so it needs no instance. The type comes from App's mapping for the interface rather
    ''' than from this class directly.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim ord As New List(Of String)
        ' PersonifyShipviaCodeString is not listed, so if it is returned it sorts after these
        ' names.
        ord.AddRange(New String() {"PersonifyShipviaCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "WarehouseId", "VendorShipViaCode", "OrganizationId", "OrganizationUnitId"})
        ' Handed with the type to TypeCache.GetProperties as the attribute set to match.
        Dim propertyAttributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
        Dim result As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IINV610ShipviaMapping)), propertyAttributes)
        ' Listed names come first in this order and any others follow in the default order. Sort
        ' returns a new collection.
        Return result.Sort(ord.ToArray())
    End Function

#End Region

End Class

End Namespace
