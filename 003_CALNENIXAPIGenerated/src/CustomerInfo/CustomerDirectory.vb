' Represents one customer directory record as a business object whose values are read and written
' by name through the inherited getter and setter. The audit and concurrency values are read-only
' here. ContainerType links each item to CustomerDirectories. PropertyDescriptors returns the
' bindable descriptors in a fixed display order, and CustomerDirectories.PropertyDescriptors looks
' it up by reflection on the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.Reflection
Imports System.ComponentModel

Namespace CustomerInfo
''' <summary>
''' Customer Directory
''' </summary>
<Serializable()> _
<Description("Customer Directory")> _
Public Class CustomerDirectory
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerDirectory

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so only the container is supplied.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type for this item, matching the CustomerDirectories class that
            ' resolves its item type from ICustomerDirectory.
            Return GetType(CustomerDirectories)
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' MasterCustomerId and SubCustomerId are key positions 1 and 2 in the CustomerDirectories
    ''' schema.
    ''' </summary>
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.MasterCustomerId
        Get
            Return getter("MasterCustomerId")
        End Get
        Set(ByVal value As String)
            setter("MasterCustomerId", value)
        End Set
    End Property
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.SubCustomerId
        Get
            Return getter("SubCustomerId")
        End Get
        Set(ByVal value As Integer)
            setter("SubCustomerId", value)
        End Set
    End Property
    Public Overridable Property DirectoryDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.DirectoryDescription
        Get
            Return getter("DirectoryDescription")
        End Get
        Set(ByVal value As String)
            setter("DirectoryDescription", value)
        End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency properties have no setters, so callers can only read these values.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.AddedBy
        Get
            Return getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.AddedOn
        Get
            Return getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.ChangedBy
        Get
            Return getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.ChangedOn
        Get
            Return getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDirectory.ConcurrencyId
        Get
            Return getter("ConcurrencyId")
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fetches, through App.TypeCache, the properties of the type App.GetAPITypeForInterface gives
    ''' for ICustomerDirectory, passing a BindableAttribute(True) argument, and orders them by the
    ''' eight names below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim pdcBase As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 7 gives eight slots, one for each name assigned below.
        Dim arrProperties(7) As String
        Dim arrAttributes(0) As System.Attribute

        arrProperties(0) = "MasterCustomerId"
        arrProperties(1) = "SubCustomerId"
        arrProperties(2) = "DirectoryDescription"
        arrProperties(3) = "AddedBy"
        arrProperties(4) = "AddedOn"
        arrProperties(5) = "ChangedBy"
        arrProperties(6) = "ChangedOn"
        arrProperties(7) = "ConcurrencyId"

        '--------------------------------------------------------------
        ' add any attributes here which need to be included in the
        'pdc.
        arrAttributes(0) = New System.ComponentModel.BindableAttribute(True)

        '--------------------------------------------------------------
        ' changed to use GetProperties rather than TypeDescriptor to hit cache
        pdcBase = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDirectory)), arrAttributes)
        ' Sort returns a new collection with these names first in list order and any other
        ' descriptors after them alphabetically.
        Return pdcBase.Sort(arrProperties)

    End Function

#End Region



End Class
End Namespace
