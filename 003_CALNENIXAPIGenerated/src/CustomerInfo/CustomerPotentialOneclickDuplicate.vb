' Represents one pairing between a customer and a potential duplicate customer, identified by the
' customer's id pair and the duplicate's id pair. Scalar properties are read and written by name
' through the inherited Getter and Setter, while the audit fields and the linked customer are
' read-only. PotentialDuplicateCustomerInfo returns whatever the base object yields under that
' name, cast to ICustomer. The collection's schema defines that value as a link on the duplicate
' id pair. PropertyDescriptors gives the binding order of the nine scalar properties.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' Customer Potential Oneclick Duplicate
''' </summary>
<Serializable(),
 System.ComponentModel.Description("Customer Potential Oneclick Duplicate")> _
Public Class CustomerPotentialOneclickDuplicate
    Inherits BusinessObject
    Implements ICustomerPotentialOneclickDuplicate

    ''' <summary>
    ''' Relies on the implicit call to the parameterless base constructor, so no container, row or
    ''' schema is attached.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor, paired with the Serializable attribute; it hands the serialized
    ''' state to the base class to restore.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Points at CustomerPotentialOneclickDuplicates, whose InitializeSchema declares the columns,
    ''' keys and customer link behind the property names used below.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerPotentialOneclickDuplicates)
        End Get
    End Property

    '''<summary>
    ''' Master Customer Id
    ''' </summary>
    Public Overridable Property MasterCustomerId As String Implements ICustomerPotentialOneclickDuplicate.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Sub Customer Id
    ''' </summary>
    Public Overridable Property SubCustomerId As Integer Implements ICustomerPotentialOneclickDuplicate.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Duplicate Master Customer Id
    ''' </summary>
    Public Overridable Property DuplicateMasterCustomerId As String Implements ICustomerPotentialOneclickDuplicate.DuplicateMasterCustomerId
        Get
            ' The string keys passed to Getter and Setter are the schema property names. For
            ' example, DuplicateMasterCustomerId maps to the column DUP_MASTER_CUSTOMER_ID.
            Return CType(Getter("DuplicateMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("DuplicateMasterCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Duplicate Sub Customer Id
    ''' </summary>
    Public Overridable Property DuplicateSubCustomerId As Integer Implements ICustomerPotentialOneclickDuplicate.DuplicateSubCustomerId
        Get
            Return CType(Getter("DuplicateSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("DuplicateSubCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Added By
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerPotentialOneclickDuplicate.AddedBy
        Get
            ' This audit property and the ones below it have no setter, so callers can only read
            ' values the base object already holds.
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    '''<summary>
    ''' Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerPotentialOneclickDuplicate.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    '''<summary>
    ''' Changed By
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerPotentialOneclickDuplicate.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    '''<summary>
    ''' Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerPotentialOneclickDuplicate.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    '''<summary>
    ''' Concurrency Id
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerPotentialOneclickDuplicate.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    '''<summary>
    ''' Potential Duplicate Customer Info
    ''' This list property displays any potential duplicate customer information.
    ''' </summary>
    Public Overridable ReadOnly Property PotentialDuplicateCustomerInfo As ICustomer Implements ICustomerPotentialOneclickDuplicate.PotentialDuplicateCustomerInfo
        Get
            ' Has no setter, because the value comes from the schema's relationship. That
            ' relationship matches DuplicateMasterCustomerId and DuplicateSubCustomerId against a
            ' customer's MasterCustomerId and SubCustomerId and allows zero or one match. If the
            ' base yields Nothing, the cast returns Nothing.
            Return CType(Getter("PotentialDuplicateCustomerInfo"), ICustomer)
        End Get
    End Property

    '''<summary>
    ''' Returns an array of property descriptors
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Nine slots (upper bound 8), one for each scalar property; PotentialDuplicateCustomerInfo
        ' is left out of the ordering list.
        Dim sNames(8) As String
        Dim info(0) As System.Attribute
        sNames(0) = "MasterCustomerId"
        sNames(1) = "SubCustomerId"
        sNames(2) = "DuplicateMasterCustomerId"
        sNames(3) = "DuplicateSubCustomerId"
        sNames(4) = "AddedBy"
        sNames(5) = "AddedOn"
        sNames(6) = "ChangedBy"
        sNames(7) = "ChangedOn"
        sNames(8) = "ConcurrencyId"
        info(0) = New ComponentModel.BindableAttribute(True)
        ' Listed names come first in this order, and any other descriptor the lookup returns
        ' follows alphabetically. The Bindable(True) attribute is passed into the lookup together
        ' with the concrete type registered for the interface.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerPotentialOneclickDuplicate)), info).Sort(sNames)
    End Function

End Class
End Namespace
