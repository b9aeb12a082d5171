' Wraps one persona screen-alias record as a business object. Each typed property reads a named
' field through the inherited Getter, using CLng, CStr, CBool, CDate or CType to convert the
' value. Writable properties store through Setter, and PersonaCodeString routes its writes through
' PersonaCode. The audit and concurrency values have getters only. ContainerType ties each item to
' the PersonaSecurityScreenAliases collection. The shared PropertyDescriptors gives binding code
' the bindable properties in a fixed display order.
Imports CALNENIX
Imports CALNENIX.API.PersonaSecurityInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core


Namespace PersonaSecurityInfo

    <Serializable(), _
       Description("Persona Security Screen Alias")> _
    Public Class PersonaSecurityScreenAlias
        Inherits BusinessObject
        Implements IPersonaSecurityScreenAlias

#Region " Business Methods "

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Every constructor only forwards to BusinessObject. This one passes Nothing as the row,
        ''' so the item starts attached to a container without any existing data row.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#Region " Usually shared between client and the object "
        ''' <summary>
        ''' Names the collection class that holds these items, which is also the class that builds
        ''' the schema these fields follow.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(PersonaSecurityScreenAliases)
            End Get
        End Property

#End Region

#Region " Server Side Constructors "


#End Region

#Region " Serialization "
        ''' <summary>
        ''' Has the constructor signature .NET serialization uses to rebuild an object from
        ''' SerializationInfo, and leaves all restoring to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#End Region

#Region " Specific Property Interface Implementations "
        Public Overridable Property PersonaSecurityScreenAliasId As Long Implements IPersonaSecurityScreenAlias.PersonaSecurityScreenAliasId
            Get
                ' If Getter yields Nothing, CLng gives 0, so an unset id reads as 0 rather than
                ' failing.
                Return CLng(Getter("PersonaSecurityScreenAliasId"))
            End Get
            Set(Value As Long)
                Setter("PersonaSecurityScreenAliasId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationId As String Implements IPersonaSecurityScreenAlias.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationUnitId As String Implements IPersonaSecurityScreenAlias.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        Public Overridable Property PersonaCode As API.Core.ICode Implements IPersonaSecurityScreenAlias.PersonaCode
            Get
                ' Returns the stored code object cast to ICode. The text form is exposed
                ' separately through PersonaCodeString.
                Return CType(Getter("PersonaCode"), API.Core.ICode)
            End Get
            Set(Value As API.Core.ICode)
                Setter("PersonaCode", Value)
            End Set
        End Property
        Public Property PersonaCodeString As String Implements IPersonaSecurityScreenAlias.PersonaCodeString
            Get
                ' Reads the same PersonaCode field but passes True as Getter's second argument,
                ' then converts with CStr. Every other property calls Getter with the name alone.
                Return CStr(Getter("PersonaCode", True))
            End Get
            Set(Value As String)
                ' Looks Value up through List on the current PersonaCode and stores the resulting
                ' code object through the PersonaCode setter. PersonaCode must therefore already
                ' hold an object, because calling List on Nothing raises NullReferenceException.
                PersonaCode = PersonaCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property OriginalScreenName As String Implements IPersonaSecurityScreenAlias.OriginalScreenName
            Get
                Return CStr(Getter("OriginalScreenName"))
            End Get
            Set(Value As String)
                Setter("OriginalScreenName", Value)
            End Set
        End Property
        Public Overridable Property ScreenToOpen As String Implements IPersonaSecurityScreenAlias.ScreenToOpen
            Get
                Return CStr(Getter("ScreenToOpen"))
            End Get
            Set(Value As String)
                Setter("ScreenToOpen", Value)
            End Set
        End Property
        Public Overridable Property ActiveFlag As Boolean Implements IPersonaSecurityScreenAlias.ActiveFlag
            Get
                ' CBool maps a Nothing from Getter to False, unlike the schema default of True for
                ' this field.
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' These audit properties and ConcurrencyId have no setter, so callers can only read what
        ''' the base object already holds.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IPersonaSecurityScreenAlias.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As Date Implements IPersonaSecurityScreenAlias.AddedOn
            Get
                ' CDate of Nothing yields Date.MinValue, so a missing timestamp reads as that date
                ' instead of raising.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As String Implements IPersonaSecurityScreenAlias.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As Date Implements IPersonaSecurityScreenAlias.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IPersonaSecurityScreenAlias.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

#End Region

#Region " Shared Properties Meta data "


        ''' <summary>
        ''' Asks App.TypeCache only for properties carrying Bindable(True), on the type
        ''' App.GetAPITypeForInterface resolves for IPersonaSecurityScreenAlias. It then reorders
        ''' them into display order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Create the array of properties in the order required to display 
            ' in the Binding Manager e.g. most important properties first 

            Dim nvalues(11) As String
            ' VB arrays are declared by upper bound, so nvalues(11) holds the twelve names below
            ' and nattrs(0) holds the single filter attribute.
            Dim nattrs(0) As Attribute

            nvalues(0) = "PersonaSecurityScreenAliasId"
            nvalues(1) = "OrganizationId"
            nvalues(2) = "OrganizationUnitId"
            nvalues(3) = "PersonaCode"
            nvalues(4) = "OriginalScreenName"
            nvalues(5) = "ScreenToOpen"
            nvalues(6) = "ActiveFlag"
            nvalues(7) = "AddedBy"
            nvalues(8) = "AddedOn"
            nvalues(9) = "ChangedBy"
            nvalues(10) = "ChangedOn"
            nvalues(11) = "ConcurrencyId"
            nattrs(0) = New BindableAttribute(True)

            Dim c As ComponentModel.PropertyDescriptorCollection = _
                        App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityScreenAlias)), nattrs)

            ' Sort puts the listed names first, in this order, and places any other returned
            ' descriptors after them alphabetically. PersonaCodeString, for example, is not in the
            ' list.
            Return c.Sort(nvalues)

        End Function

#End Region


    End Class

End Namespace
