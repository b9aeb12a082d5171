' Represents one row of the CUS_RELATIONSHIP_CODE table as a bindable business object. A row holds
' a relationship type, a sub-relationship code and a reciprocal code, their descriptions, two tree
' flags, an active flag, a display order and audit columns. Each property reads and writes through
' the inherited Getter and Setter using a fixed numeric slot. The slot numbers follow the order in
' which CustomerRelationshipCodes.InitializeSchema adds its value properties. The object names
' CustomerRelationshipCodes as its container type. Its shared PropertyDescriptors function gives
' data-binding code the bindable properties in that same slot order.
Imports CALNENIX.API.Core

Namespace CustomerInfo
    <Serializable()>
    <ComponentModel.Description("Customer Relationship Code")>
    Public Class CustomerRelationshipCode
        Inherits BusinessObject
        Implements API.CustomerInfo.ICustomerRelationshipCode


        ''' <summary>
        ''' Creates a detached object; the other constructors attach it to a container, to a
        ''' container plus an existing DataRow, or to a schema.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object joins the container without being bound to
            ' an existing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Attaches the object to its container and to a DataRow that already holds its column
            ' values.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor matching the Serializable attribute; the base restores
            ' state from info.
            MyBase.New(info, context)
        End Sub


        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Tells the base which collection type holds items of this kind;
                ' CustomerRelationshipCodes in turn names ICustomerRelationshipCode as its item
                ' interface.
                Return GetType(CustomerRelationshipCodes)
            End Get
        End Property


        Public Overridable Property RelationshipType As String Implements API.CustomerInfo.ICustomerRelationshipCode.RelationshipType
            Get
                ' Slot 0 is the first value property in the collection schema and key position 1;
                ' the schema makes it read-only on update, upper case, max 24 characters.
                Return Me.Getter(0)
            End Get
            Set(ByVal Value As String)
                Me.Setter(0, Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag As Boolean Implements API.CustomerInfo.ICustomerRelationshipCode.ActiveFlag
            Get
                ' Slot 1; the schema gives ActiveFlag a default of False.
                Return Me.Getter(1)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter(1, Value)
            End Set
        End Property

        Public Overridable ReadOnly Property AddedBy As String Implements API.CustomerInfo.ICustomerRelationshipCode.AddedBy
            Get
                ' AddedBy through ConcurrencyId (slots 2 to 6) have no setter, so callers can only
                ' read the audit and concurrency values held in the row.
                Return Me.Getter(2)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime Implements API.CustomerInfo.ICustomerRelationshipCode.AddedOn
            Get
                Return Me.Getter(3)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.CustomerInfo.ICustomerRelationshipCode.ChangedBy
            Get
                Return Me.Getter(4)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements API.CustomerInfo.ICustomerRelationshipCode.ChangedOn
            Get
                Return Me.Getter(5)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.CustomerInfo.ICustomerRelationshipCode.ConcurrencyId
            Get
                Return Me.Getter(6)
            End Get
        End Property

        Public Overridable Property DisplayOrder As Integer Implements API.CustomerInfo.ICustomerRelationshipCode.DisplayOrder
            Get
                ' Slot 7; the schema limits it to -999 through 999.
                Return Me.Getter(7)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter(7, Value)
            End Set
        End Property

        Public Overridable Property RelationshipCode As String Implements API.CustomerInfo.ICustomerRelationshipCode.RelationshipCode
            Get
                ' Slot 8, key position 2 of the three-part key.
                Return Me.Getter(8)
            End Get
            Set(ByVal Value As String)
                Me.Setter(8, Value)
            End Set
        End Property

        Public Overridable Property ReciprocalCode As String Implements API.CustomerInfo.ICustomerRelationshipCode.ReciprocalCode
            Get
                ' Slot 9, key position 3 of the three-part key.
                Return Me.Getter(9)
            End Get
            Set(ByVal Value As String)
                Me.Setter(9, Value)
            End Set
        End Property

        Public Overridable Property IncludeInHierarchicalTreeFlag As Boolean Implements API.CustomerInfo.ICustomerRelationshipCode.IncludeInHierarchicalTreeFlag
            Get
                Return Me.Getter(10)
            End Get
            Set(Value As Boolean)
                Me.Setter(10, Value)
            End Set
        End Property

        Public Overridable Property RelationshipCodeIsParentCodeFlag As Boolean Implements API.CustomerInfo.ICustomerRelationshipCode.RelationshipCodeIsParentCodeFlag
            Get
                Return Me.Getter(11)
            End Get
            Set(Value As Boolean)
                Me.Setter(11, Value)
            End Set
        End Property

        Public Overridable Property RelationshipCodeDescription As String Implements API.CustomerInfo.ICustomerRelationshipCode.RelationshipCodeDescription
            Get
                Return Me.Getter(12)
            End Get
            Set(ByVal Value As String)
                Me.Setter(12, Value)
            End Set
        End Property

        Public Overridable Property ReciprocalCodeDescription As String Implements API.CustomerInfo.ICustomerRelationshipCode.ReciprocalCodeDescription
            Get
                Return Me.Getter(13)
            End Get
            Set(value As String)
                Me.Setter(13, value)
            End Set
        End Property

        ''' <summary>
        ''' Builds the descriptor collection used for binding. It names all 14 properties in slot
        ''' order; the array bound of 13 gives 14 elements. It then fetches the properties of the
        ''' type App maps to ICustomerRelationshipCode through App.TypeCache, passing a
        ''' Bindable(True) attribute filter. Sort places the listed names first in list order, so
        ''' RelationshipType comes first and ReciprocalCodeDescription fourteenth, matching slots 0
        ''' to 13.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim PropertyDescriptorList(13) As String
            Dim AttributeList(0) As Attribute

            PropertyDescriptorList(0) = "RelationshipType"
            PropertyDescriptorList(1) = "ActiveFlag"
            PropertyDescriptorList(2) = "AddedBy"
            PropertyDescriptorList(3) = "AddedOn"
            PropertyDescriptorList(4) = "ChangedBy"
            PropertyDescriptorList(5) = "ChangedOn"
            PropertyDescriptorList(6) = "ConcurrencyId"
            PropertyDescriptorList(7) = "DisplayOrder"
            PropertyDescriptorList(8) = "RelationshipCode"
            PropertyDescriptorList(9) = "ReciprocalCode"
            PropertyDescriptorList(10) = "IncludeInHierarchicalTreeFlag"
            PropertyDescriptorList(11) = "RelationshipCodeIsParentCodeFlag"
            PropertyDescriptorList(12) = "RelationshipCodeDescription"
            PropertyDescriptorList(13) = "ReciprocalCodeDescription"
            AttributeList(0) = New System.ComponentModel.BindableAttribute(True)
            Dim avbPDC As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerRelationshipCode)), AttributeList)
            Return avbPDC.Sort(PropertyDescriptorList)
        End Function

    End Class
End Namespace
