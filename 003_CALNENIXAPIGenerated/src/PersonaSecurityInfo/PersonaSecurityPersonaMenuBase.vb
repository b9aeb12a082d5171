' Wraps one persona menu record as a business object whose properties each read and write a named
' field through the inherited Getter and Setter, typed to match that field. AddedBy through
' ConcurrencyId have no setter here, so callers can only read them through this type or its
' interface. ContainerType pairs the object with its generated collection type.
' PropertyDescriptors gives data binding a fixed property order. Every constructor hands its
' arguments straight to BusinessObject, so any set-up lives in the base class.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

' ReSharper disable once CheckNamespace
Namespace PersonaSecurityInfo
<Global.System.Serializable()> _
<Global.System.ComponentModel.Description("Persona Security Persona Menu Base")> _
Public Class PersonaSecurityPersonaMenuBase
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
        ' Passes Nothing for the row, so the object belongs to Container but starts without a
        ' DataRow of its own.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: the SerializationInfo and StreamingContext go unchanged to the
    ''' base class, so this class adds no serialized state of its own.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Names the collection class in the Generated namespace, not an interface, as the
            ' container type for this object.
            Return GetType(CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityPersonaMenuBases)
        End Get
    End Property

    Public Overridable Property MenuId As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.MenuId
        Get
            ' Each field-name string must match the name Getter and Setter use and the matching
            ' entry in PropertyDescriptors, or the property and its descriptor drift apart.
            Return Getter(Of Int64)("MenuId")
        End Get
        Set(Value As Long)
            Setter(Of Int64)("MenuId", Value)
        End Set
    End Property

    Public Overridable Property ParentMenuId As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ParentMenuId
        Get
            Return Getter(Of Int64)("ParentMenuId")
        End Get
        Set(Value As Long)
            Setter(Of Int64)("ParentMenuId", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ActiveFlag
        Get
            Return Getter(Of Boolean)("ActiveFlag")
        End Get
        Set(Value As Boolean)
            Setter(Of Boolean)("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property DisplayOrder As Integer Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.DisplayOrder
        Get
            ' Int32 and Integer are the same type in Visual Basic, so the getter's type argument
            ' matches the property type exactly.
            Return Getter(Of Int32)("DisplayOrder")
        End Get
        Set(Value As Integer)
            Setter(Of Int32)("DisplayOrder", Value)
        End Set
    End Property

    Public Overridable Property MenuCaption As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.MenuCaption
        Get
            Return Getter(Of String)("MenuCaption")
        End Get
        Set(Value As String)
            Setter(Of String)("MenuCaption", Value)
        End Set
    End Property

    Public Overridable Property ImageName As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ImageName
        Get
            Return Getter(Of String)("ImageName")
        End Get
        Set(Value As String)
            Setter(Of String)("ImageName", Value)
        End Set
    End Property

    Public Overridable Property Command As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.Command
        Get
            Return Getter(Of String)("Command")
        End Get
        Set(Value As String)
            Setter(Of String)("Command", Value)
        End Set
    End Property

    Public Overridable Property Tooltip As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.Tooltip
        Get
            Return Getter(Of String)("Tooltip")
        End Get
        Set(Value As String)
            Setter(Of String)("Tooltip", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.AddedBy
        Get
            ' No Set block is declared, so this value can change only through the base class or
            ' the underlying data, not through this property.
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.ConcurrencyId
        Get
            ' ConcurrencyId is read-only here like the Added and Changed fields, so callers cannot
            ' alter it through this class.
            Return Getter(Of Int64)("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property AccessPointCode As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.AccessPointCode
        Get
            Return Getter(Of String)("AccessPointCode")
        End Get
        Set(Value As String)
            Setter(Of String)("AccessPointCode", Value)
        End Set
    End Property

    Public Overridable Property PersonaCode As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase.PersonaCode
        Get
            Return Getter(Of String)("PersonaCode")
        End Get
        Set(Value As String)
            Setter(Of String)("PersonaCode", Value)
        End Set
    End Property

#End Region

#Region "Descriptors"
    ''' <summary>
    ''' Shadows hides any shared PropertyDescriptors on BusinessObject; because shared calls bind to
    ''' the type named at compile time, callers must call it through this class to get this list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A bound of 14 gives 15 slots, indices 0 to 14, one per property in the Properties
        ' region; adding a property means raising the bound and filling the new slot.
        Dim proparray(14) As String
        Dim atts(0) As Attribute
        proparray(0) = "MenuId"
        proparray(1) = "ParentMenuId"
        proparray(2) = "ActiveFlag"
        proparray(3) = "DisplayOrder"
        proparray(4) = "MenuCaption"
        proparray(5) = "ImageName"
        proparray(6) = "Command"
        proparray(7) = "Tooltip"
        proparray(8) = "AddedBy"
        proparray(9) = "AddedOn"
        proparray(10) = "ChangedBy"
        proparray(11) = "ChangedOn"
        proparray(12) = "ConcurrencyId"
        proparray(13) = "AccessPointCode"
        proparray(14) = "PersonaCode"
        ' This one-element array is passed as the attribute filter to GetProperties, so only that
        ' filter decides which properties come back.
        atts(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties come from the API type resolved for the interface, not from this class
        ' directly. Sort puts the names in proparray first in array order, MenuId through
        ' PersonaCode, and any other descriptors follow in the collection's default order.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase)), atts).Sort(proparray)
    End Function


#End Region
End Class
End Namespace
