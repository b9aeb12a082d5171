' Defines a serializable business object whose constructors all hand their arguments to the base
' class, with no state of their own. Each scalar property reads and writes its value through the
' base Getter and Setter, keyed by the property's own name. Description, active flag and code can
' be set, while the audit fields and ConcurrencyId are read-only here. The Applications reference
' is fetched the same way. The shared PropertyDescriptors function returns the bindable properties
' in a fixed display order.
Namespace PersonaSecurityInfo

    <Serializable>
    <System.ComponentModel.Description("Persona Security Application Type")>
    Public Class PersonaSecurityApplicationType
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType

        ''' <summary>
        ''' Does no setup of its own, so all initialization is left to the base class's
        ''' parameterless constructor.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Ties the object to a collection without a backing row. Casting Nothing to DataRow makes
        ''' the call bind to the same two-argument base constructor that the next overload uses.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the standard serialization constructor signature that the runtime calls when
        ''' deserializing. Restoring state is left entirely to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection class that holds objects of this type, so base code working from an
        ''' item can identify its container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(PersonaSecurityApplicationTypes)
            End Get
        End Property

#Region " Interface Implementations "

        ' Parent

        ' Properties
        <System.ComponentModel.Bindable(True)> _
        Public Overridable Property ApplicationTypeDescription() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ApplicationTypeDescription
            Get
                ' Getter returns an Object that CType converts. If it returns Nothing, the result
                ' is Nothing here, False for ActiveFlag, zero for ConcurrencyId and the default
                ' Date for the date properties.
                Return CType(Getter("ApplicationTypeDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationTypeDescription", Value)
            End Set
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' There is no setter here, so the audit fields cannot be assigned through this class.
        ''' </summary>
        <System.ComponentModel.Bindable(True)> _
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable Property ApplicationTypeCode() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.ApplicationTypeCode
            Get
                Return CType(Getter("ApplicationTypeCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationTypeCode", Value)
            End Set
        End Property

        ' References
        Public Overridable ReadOnly Property Applications() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType.Applications
            Get
                ' This reference has no Bindable attribute, so PropertyDescriptors does not
                ' include it.
                Return CType(Getter("Applications"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications)
            End Get
        End Property
#End Region

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim attributes As System.Attribute()
            Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
            ' Declaring names(7) in VB gives eight slots, indices 0 to 7, one for each bindable
            ' scalar property.
            Dim names(7) As String
            ' Filtering uses a single attribute, so the array needs only one element.
            attributes = New System.Attribute(0) {}
            names(0) = "ApplicationTypeDescription"
            names(1) = "ActiveFlag"
            names(2) = "AddedBy"
            names(3) = "AddedOn"
            names(4) = "ChangedBy"
            names(5) = "ChangedOn"
            names(6) = "ConcurrencyId"
            names(7) = "ApplicationTypeCode"
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Only properties marked Bindable(True) on the API type for the interface are
            ' returned.
            descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType)), attributes)
            ' Orders the descriptors by the names array. Any descriptor not in the list is placed
            ' after these, alphabetically.
            Return descriptors.Sort(names)
        End Function

    End Class
End Namespace
