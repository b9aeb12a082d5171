' Wraps one customer emergency-contact record as a business object whose fields are read and
' written by name through the inherited Getter and Setter, so each mapped property is a thin
' pass-through to the base class store. Instances are built empty, inside a container collection,
' from a container plus a DataRow, from a schema, or during deserialization, and each constructor
' hands its arguments straight to the matching base constructor. The phone type is exposed twice:
' as a code object, and as a string whose setter resolves the text through the current code's
' list. A shared method supplies bindable property descriptors in a fixed display order, and the
' two priority-moving methods only throw in this class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances take
    ''' part in .NET runtime serialization; the Description text is the label ComponentModel
    ''' consumers can show for the type.
    ''' </summary>
    <Serializable, Description("Customer Communication Emergency Contact")> _
    Public Class CustomerCommunicationEmergencyContact
        Inherits BusinessObject
        Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact

        ''' <summary>
        ''' Held directly on the object rather than through Setter, so it is not one of the named
        ''' fields in the base store and is absent from the descriptor sort list. PreventRecursion
        ''' exposes it, and because it is Friend, other code in this assembly can also change it
        ''' without going through the property.
        ''' </summary>
        Friend _PreventRecursion As Boolean

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No row is supplied here, so this overload is for objects not loaded from an existing
            ' DataRow; the next overload binds one.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' ------------------------------------------------------------------------------
        ''' <summary>
        '''     Deserialization constructor
        ''' </summary>
        ''' <param name="info">Serialization Info</param>
        ''' <param name="context">Streaming Context</param>
        '''  -----------------------------------------------------------------------------
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Object Properties"
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names CustomerCommunicationEmergencyContacts as the collection class that pairs
                ' with this item type; the override is how the base class learns which container
                ' type matches it.
                Return GetType(CustomerCommunicationEmergencyContacts)
            End Get
        End Property

        Public Overridable Property CustomerCommunicationEmergencyContactId() As Long Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.CustomerCommunicationEmergencyContactId
            Get
                ' Each mapped property reads its field by name through Getter and narrows the
                ' result with CType. If Getter yields Nothing, CType gives 0 for Long and Integer,
                ' Nothing for String, and DateTime.MinValue for dates.
                Return CType(Getter("CustomerCommunicationEmergencyContactId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Setter receives the field name as a string, so this text must match the name
                ' used by Getter and the name listed in PropertyDescriptors.
                Setter("CustomerCommunicationEmergencyContactId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property Priority() As Integer Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.Priority
            Get
                Return CType(Getter("Priority"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("Priority", Value)
            End Set
        End Property

        Public Overridable Property PhoneNumber() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.PhoneNumber
            Get
                Return CType(Getter("PhoneNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PhoneNumber", Value)
            End Set
        End Property

        Public Overridable Property PhoneTypeCode() As API.Core.ICode Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.PhoneTypeCode
            Get
                Return CType(Getter("PhoneTypeCode"), API.Core.ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("PhoneTypeCode", Value)
            End Set
        End Property

        Public Property PhoneTypeCodeString() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.PhoneTypeCodeString
            Get
                ' Reads the same PhoneTypeCode field but passes True as Getter's second argument,
                ' and casts the result to String instead of ICode.
                Return CType(Getter("PhoneTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks up Value in the List of the current PhoneTypeCode and stores the resulting
                ' code object through the PhoneTypeCode property. The current code must not be
                ' Nothing, or accessing List raises a NullReferenceException before anything is
                ' stored.
                Me.PhoneTypeCode = Me.PhoneTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property EmergencyContactName() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.EmergencyContactName
            Get
                Return CType(Getter("EmergencyContactName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("EmergencyContactName", Value)
            End Set
        End Property

        Public Overridable Property EmergencyContactRelationship() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.EmergencyContactRelationship
            Get
                Return CType(Getter("EmergencyContactRelationship"), String)
            End Get
            Set(ByVal Value As String)
                Setter("EmergencyContactRelationship", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so callers
        ''' can read these values but can never assign them through these properties.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property PreventRecursion() As Boolean Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.PreventRecursion
            Get
                Return _PreventRecursion
            End Get
            Set(ByVal Value As Boolean)
                _PreventRecursion = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only link to the owning customer, fetched through Getter under the name
        ''' CustomerInfo; it is not included in the descriptor sort list.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As API.CustomerInfo.ICustomer Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable Sub MovePriorityUp(Optional ByVal ChangePriority As Integer = -1) Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.MovePriorityUp
            ' Calling this method or MovePriorityDown always throws NotImplementedException, and
            ' the message directs callers to the base layer. A subclass that supports reordering
            ' has to override both methods; the ChangePriority argument is not used here.
            Throw New NotImplementedException(" MovePriorityUp is not implemeted " & _
                "in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub MovePriorityDown(Optional ByVal ChangePriority As Integer = -1) Implements API.CustomerInfo.ICustomerCommunicationEmergencyContact.MovePriorityDown
            Throw New NotImplementedException(" MovePriorityDown is not implemeted " & _
                "in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

#Region " Public Methods "
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' KeyProps(13) declares indices 0 through 13, which gives the fourteen slots filled
            ' below. Adding a field to the ordering means raising this bound as well.
            Dim KeyProps(13) As String
            Dim Attrs(0) As System.Attribute

            KeyProps(0) = "CustomerCommunicationEmergencyContactId"
            KeyProps(1) = "MasterCustomerId"
            KeyProps(2) = "SubCustomerId"
            KeyProps(3) = "Priority"
            KeyProps(4) = "PhoneNumber"
            KeyProps(5) = "PhoneTypeCode"
            KeyProps(6) = "EmergencyContactName"
            KeyProps(7) = "EmergencyContactRelationship"
            KeyProps(8) = "Comments"
            KeyProps(9) = "AddedBy"
            KeyProps(10) = "AddedOn"
            KeyProps(11) = "ChangedBy"
            KeyProps(12) = "ChangedOn"
            KeyProps(13) = "ConcurrencyId"

            ' Only properties that carry Bindable(True) are kept when the properties are fetched.
            Attrs(0) = New BindableAttribute(True)
            ' Properties come from the type that GetAPITypeForInterface returns for the interface,
            ' filtered by Attrs, and are then sorted with KeyProps. Names in the array come first,
            ' in that order; any remaining bindable properties follow in the collection's default
            ' alphabetical order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerCommunicationEmergencyContact)), Attrs).Sort(KeyProps)
        End Function
#End Region

    End Class

End Namespace
