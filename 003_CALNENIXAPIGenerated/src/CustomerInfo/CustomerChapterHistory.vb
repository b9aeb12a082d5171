' Represents one customer chapter history record as a business object. Each property value is read
' and written by name through the base class's Getter and Setter. The editable properties hold an
' identity key, the customer identifiers, and old/new pairs of postal code and primary search
' group, while the audit and concurrency values are exposed read-only. Instances can start empty,
' belong to a container collection with or without a DataRow, come from a schema or be rebuilt
' from serialized state, and each form goes to the matching base constructor. ContainerType ties
' the item to its collection class, and the shared PropertyDescriptors gives binding code the
' bindable properties in a fixed order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    <Serializable()>
    <Description("Customer Chapter History")>
    Public Class CustomerChapterHistory
        Inherits BusinessObject
        Implements ICustomerChapterHistory

#Region "Constructor"
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Attaches the object to its collection but passes Nothing as the row, so the caller
        ''' supplies no backing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Hands both the owning collection and this record's DataRow to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        'serialize and deserialize
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization comes through here, and the base constructor restores the state from
            ' info.
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Overridden Properties"
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the collection class that holds these items, not the item type itself.
                Return GetType(CustomerChapterHistories)
            End Get
        End Property

#End Region

#Region "APIGenerated Readonly Properties"
        ''' <summary>
        ''' Marked as primary key and identity for data-binding designers, yet a setter is still
        ''' provided.
        ''' </summary>
        <DataObjectField(True, True)>
        Public Overridable Property CustomerChapterHistoryId() As Long Implements ICustomerChapterHistory.CustomerChapterHistoryId
            Get
                Return Getter("CustomerChapterHistoryId")
            End Get
            Set(ByVal Value As Long)
                ' Getter and Setter are keyed by this literal string, not by the property name, so
                ' both strings must change together if the key changes.
                Setter("CustomerChapterHistoryId", Value)
            End Set
        End Property

        <DataObjectField(True, False, True)>
        Public Overridable Property MasterCustomerId() As String Implements ICustomerChapterHistory.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property
        <DataObjectField(True, False, True)>
        Public Overridable Property SubCustomerId() As Int32 Implements ICustomerChapterHistory.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Int32)
                Setter("SubCustomerId", Value)
            End Set
        End Property
        <DataObjectField(True, False, False)>
        Public Overridable Property OldPostalCode() As String Implements ICustomerChapterHistory.OldPostalCode
            Get
                Return Getter("OldPostalCode")
            End Get
            Set(ByVal Value As String)
                Setter("OldPostalCode", Value)
            End Set
        End Property
        <DataObjectField(True, False, False)>
        Public Overridable Property NewPostalCode() As String Implements ICustomerChapterHistory.NewPostalCode
            Get
                Return Getter("NewPostalCode")
            End Get
            Set(ByVal Value As String)
                Setter("NewPostalCode", Value)
            End Set
        End Property
        <DataObjectField(True, False, False)>
        Public Overridable Property OldPrimarySearchGroup() As String Implements ICustomerChapterHistory.OldPrimarySearchGroup
            Get
                Return Getter("OldPrimarySearchGroup")
            End Get
            Set(ByVal Value As String)
                Setter("OldPrimarySearchGroup", Value)
            End Set
        End Property
        <DataObjectField(True, False, False)>
        Public Overridable Property NewPrimarySearchGroup() As String Implements ICustomerChapterHistory.NewPrimarySearchGroup
            Get
                Return Getter("NewPrimarySearchGroup")
            End Get
            Set(ByVal Value As String)
                Setter("NewPrimarySearchGroup", Value)
            End Set
        End Property

        ''' <summary>
        ''' From here down the properties have no setter, so callers can only read the audit values.
        ''' </summary>
        <DataObjectField(True, False)>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerChapterHistory.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <DataObjectField(True, False)>
        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerChapterHistory.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <DataObjectField(True, False)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerChapterHistory.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <DataObjectField(True, False)>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerChapterHistory.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is exposed read-only like the audit fields above it.
        ''' </summary>
        <DataObjectField(True, False)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerChapterHistory.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Builds the bindable property list for the item type in display order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' sortList(11) gives 12 slots, indexes 0 through 11, one for each name assigned below,
            ' so adding a property means raising the bound.
            Dim sortList(11) As String
            Dim attributes(0) As Attribute
            sortList(0) = "CustomerChapterHistoryId"
            sortList(1) = "MasterCustomerId"
            sortList(2) = "SubCustomerId"
            sortList(3) = "OldPostalCode"
            sortList(4) = "NewPostalCode"
            sortList(5) = "OldPrimarySearchGroup"
            sortList(6) = "NewPrimarySearchGroup"
            sortList(7) = "AddedBy"
            sortList(8) = "AddedOn"
            sortList(9) = "ChangedBy"
            sortList(10) = "ChangedOn"
            sortList(11) = "ConcurrencyId"
            ' The attribute filter keeps only properties marked Bindable(True).
            attributes(0) = New BindableAttribute(True)


            ' Inspects the API type mapped to the interface rather than this class, and Sort
            ' places the listed names first in this order.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerChapterHistory)), attributes).Sort(sortList)

        End Function
#End Region

    End Class 'CustomerChapterHistory
End Namespace
