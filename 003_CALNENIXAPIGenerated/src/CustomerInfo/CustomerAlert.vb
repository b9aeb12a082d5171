' Represents one customer alert row as a business object. Each property reads or writes a named
' field through the inherited Getter and Setter, using the same names that CustomerAlerts
' registers in its schema for table CUS_ALERT. ContainerType ties the alert to its collection
' type. PropertyDescriptors supplies the bindable properties in a fixed order for data binding.
' The audit fields and ConcurrencyId have no setter, so callers cannot assign them through this
' class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace CustomerInfo


#Region " CustomerAlert Class "

    <Serializable(),
     Description("Customer Alert")>
    Public Class CustomerAlert
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerAlert

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used when the alert belongs to a collection but has no backing row yet; Nothing is
        ''' passed to the base as the row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the object's state from the
        ''' serialization info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Object Properties "

        ''' <summary>
        ''' Tells the base class which collection type holds this item, which links each alert to
        ''' CustomerAlerts.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CustomerAlerts)
            End Get
        End Property

        ''' <summary>
        ''' The string given to Getter and Setter equals the Name of the matching column in
        ''' CustomerAlerts.InitializeSchema, so renaming one without the other breaks the mapping;
        ''' the same holds for every property below.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements ICustomerAlert.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements ICustomerAlert.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements ICustomerAlert.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements ICustomerAlert.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property AlertMessage() As String Implements ICustomerAlert.AlertMessage
            Get
                Return Getter("AlertMessage")
            End Get
            Set(ByVal Value As String)
                Setter("AlertMessage", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As Boolean Implements ICustomerAlert.ActiveFlag
            Get
                Return Getter("ActiveFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties from here on have no setter, although their schema entries carry
        ''' READ_WRITE_ACCESS.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerAlert.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerAlert.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerAlert.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerAlert.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only here; the schema gives this column a default of 0.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerAlert.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " Get Property Descriptors "

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Looks up the concrete type mapped to ICustomerAlert rather than this class, so a
            ' substituted implementation supplies its own properties; only properties marked
            ' Bindable(True) are kept.
            PropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAlert)), New Attribute() {New BindableAttribute(True)})
            ' Reorders the descriptors so these names come first, in the same key-then-data order
            ' as the schema columns; any property not listed follows after them.
            PropertyDescriptors = PropertyDescriptors.Sort(New String() _
            {
                 "MasterCustomerId",
                 "SubCustomerId",
                 "OrganizationId",
                 "OrganizationUnitId",
                 "AlertMessage",
                 "ActiveFlag",
                 "AddedBy",
                 "AddedOn",
                 "ChangedBy",
                 "ChangedOn",
                 "ConcurrencyId"
            })
        End Function

#End Region

    End Class

#End Region

End Namespace
