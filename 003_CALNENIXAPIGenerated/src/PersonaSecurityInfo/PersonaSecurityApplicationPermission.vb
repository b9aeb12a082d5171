' Represents one application permission record as a business object. Most properties read and
' write values through the inherited Getter and Setter, using a string key. A few values are
' instead kept in Friend fields, which other code in the same assembly fills. ContainerType ties
' each item to its collection class. The shared PropertyDescriptors method gives data-binding code
' a bindable property list in a fixed order.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Security.Permissions
Namespace PersonaSecurityInfo
''' <summary>
''' Persona Security Application Access-point
''' </summary>
<Serializable()>
<Description("Persona Security Application Access-point")>
Public Class PersonaSecurityApplicationPermission
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission

#Region "Constructors"

    ''' <summary>
    ''' Every constructor only forwards its arguments to the matching BusinessObject constructor, so
    ''' any setup rules for rows, containers or schemas live in the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub 

    Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The runtime calls this constructor when deserializing, and the stored state goes unchanged
    ''' to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Code that works only through IBusinessObject uses this to learn which collection class holds
    ''' this kind of item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type Implements CALNENIX.API.Core.IBusinessObject.ContainerType
        Get
            Return GetType(PersonaSecurityApplicationPermissions)
        End Get
    End Property

    ''' <summary>
    ''' The key string passed to Getter and Setter must match the name the base class stores the
    ''' value under, or the property reads and writes the wrong value.
    ''' </summary>
    Public Overridable Property Application As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.Application
        Get
            Return CStr(Getter("Application"))
        End Get
        Set(Value As String)
            Setter("Application", Value)
        End Set
    End Property 'Application
    ''' <summary>
    ''' The audit and concurrency properties have no setter, so callers can only read whatever value
    ''' the base storage already holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String

        Get
            Return CStr(Getter("AddedBy"))
        End Get

    End Property 'AddedBy
    Public Overridable ReadOnly Property AddedOn As Date

        Get
            Return CDate(Getter("AddedOn"))
        End Get

    End Property 'AddedOn
    Public Overridable ReadOnly Property ChangedBy As String

        Get
            Return CStr(Getter("ChangedBy"))
        End Get

    End Property 'ChangedBy
    Public Overridable ReadOnly Property ChangedOn As Date

        Get
            Return CDate(Getter("ChangedOn"))
        End Get

    End Property 'ChangedOn
    ''' <summary>
    ''' CLng is applied to the stored value, so that value must convert to a 64-bit integer or the
    ''' getter throws.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long

        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get

    End Property 'ConcurrencyId
    ''' <summary>
    ''' CType throws InvalidCastException if the object stored under this key does not implement
    ''' IPersonaSecurityApplication.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationInfo As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.ApplicationInfo

        Get
            Return CType(Getter("ApplicationInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
        End Get

    End Property '.ApplicationInfo
    ''' <summary>
    ''' Unlike the Getter-backed properties, this value comes only from the Friend field, so it
    ''' stays an empty string until assembly code assigns it.
    ''' </summary>
    Friend _ApplicationDescription As String = String.Empty
    Public Overridable ReadOnly Property ApplicationDescription As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.ApplicationDescription

        Get
            Return _ApplicationDescription
        End Get

    End Property '.ApplicationDescription
    Public Overridable Property GroupId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.GroupId
        Get
            Return CStr(Getter("GroupId"))
        End Get
        Set(Value As String)
            Setter("GroupId", Value)
        End Set
    End Property 'GroupId
    Public Overridable ReadOnly Property GroupInfo As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup

        Get
            Return CType(Getter("GroupInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
        End Get

    End Property '.GroupInfo
    Friend _GroupName As String = String.Empty
    Public Overridable ReadOnly Property GroupName As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.GroupName

        Get
            Return _GroupName
        End Get

    End Property '.GroupName
    ''' <summary>
    ''' This flag reads False until code in the same assembly sets the Friend field.
    ''' </summary>
    Friend _IsObjectStateAdded As Boolean
    Public Overridable ReadOnly Property IsObjectStateAdded As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.IsObjectStateAdded

        Get
            Return _IsObjectStateAdded
        End Get

    End Property '.IsObjectStateAdded
    Public Overridable ReadOnly Property GroupMembers As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers

        Get
            Return CType(Getter("GroupMembers"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
        End Get

    End Property '.GroupMembers
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are read-write but not part of the interface, so
    ''' callers can reach them only through the concrete type.
    ''' </summary>
    Public Overridable Property OrganizationId As String
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property 'OrganizationId
    Public Overridable Property OrganizationUnitId As String
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property 'OrganizationUnitId
    Public Overridable Property PermissionCode As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission.PermissionCode
        Get
            Return CStr(Getter("PermissionCode"))
        End Get
        Set(Value As String)
            Setter("PermissionCode", Value)
        End Set
    End Property 'PermissionCode

    ''' <summary>
    ''' Shared, so no instance is needed. It gets the properties of the API type registered for the
    ''' interface, keeps only those carrying Bindable(True), and returns them in the order of the
    ''' name list.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim attributeList() As Attribute
        Dim attributes(0) As Attribute
        ' A VB array bound is the upper index, so (9) gives ten slots, 0 to 9, one for each name
        ' below.
        Dim arrPropertyNames(9) As String

        arrPropertyNames(0) = "Application"
        arrPropertyNames(1) = "AddedBy"
        arrPropertyNames(2) = "AddedOn"
        arrPropertyNames(3) = "ChangedBy"
        arrPropertyNames(4) = "ChangedOn"
        arrPropertyNames(5) = "ConcurrencyId"
        arrPropertyNames(6) = "GroupId"
        arrPropertyNames(7) = "OrganizationId"
        arrPropertyNames(8) = "OrganizationUnitId"
        arrPropertyNames(9) = "PermissionCode"
        ' With this single-element filter, properties without BindableAttribute(True) are left out
        ' of the result.
        attributes(0) = New BindableAttribute(True)
        attributeList = attributes

        Dim attributeArray() As System.Attribute
        attributeArray = attributeList

        Dim originalPropertyDescriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission)), attributeArray)
        ' Sort puts the listed names first, in list order, and then the remaining descriptors
        ' alphabetically. Names that match no descriptor are ignored. For example, a bindable
        ' property missing from the list would come after PermissionCode.
        Dim sortedPropertyDescriptors As PropertyDescriptorCollection = originalPropertyDescriptors.Sort(arrPropertyNames)

        Return sortedPropertyDescriptors

    End Function

End Class 'PersonaSecurityApplicationPermission
End Namespace
