' Defines a serializable business object for one persona menu entry. Most values are read and
' written through the base class Getter and Setter, keyed by shared property identifiers on the
' PersonaSecurityPersonaMenus collection type, which is also reported as the container type. The
' constructors pass a container, an optional DataRow, a schema or serialization data straight to
' the base. Three command values are held in local fields and exposed read-only.
' PropertyDescriptors builds an ordered descriptor list of the bindable properties for data
' binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
<Serializable()> _
<Description("Persona Security Persona Menu")> _
Public Class PersonaSecurityPersonaMenu
	Inherits BusinessObject
	Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu

#Region " Fields "

    ''' <summary>
    ''' These three fields are Friend, so other code in the assembly can assign them; this class
    ''' only reads them. They start as an empty string, so the matching properties return "" rather
    ''' than Nothing until assigned.
    ''' </summary>
    Friend _CommandName As String = String.Empty
    Friend _CommandType As String = String.Empty
    Friend _CommandScheme As String = String.Empty

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to a container without an existing DataRow
    ''' behind it.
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
    ''' Serialization constructor matching the Serializable attribute; info and context go to the
    ''' base class unchanged.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Object settings "

    ''' <summary>
    ''' Returns the same collection type that supplies every property key used by the Getter and
    ''' Setter calls below.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(PersonaSecurityPersonaMenus)
        End Get
    End Property

#End Region

#Region " Properties "

    <Bindable(True)> _
    Public Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityPersonaMenu.ActiveFlag
        Get
            ' CBool converts whatever object Getter returns and throws InvalidCastException if
            ' that value cannot be converted, for example DBNull.
            Return CBool(Getter(PersonaSecurityPersonaMenus.ActiveFlagProperty))
        End Get
        Set
            Setter(PersonaSecurityPersonaMenus.ActiveFlagProperty, Value)
        End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property DisplayOrder() As Integer Implements IPersonaSecurityPersonaMenu.DisplayOrder
        Get
            Return CInt(Getter(PersonaSecurityPersonaMenus.DisplayOrderProperty))
        End Get
        Set
            Setter(PersonaSecurityPersonaMenus.DisplayOrderProperty, Value)
        End Set
    End Property

	<Bindable(True)> _
	Public Overridable Property MenuCaption() As String Implements IPersonaSecurityPersonaMenu.MenuCaption
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.MenuCaptionProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.MenuCaptionProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property ImageName() As String Implements IPersonaSecurityPersonaMenu.ImageName
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.ImageNameProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.ImageNameProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property Command() As String Implements IPersonaSecurityPersonaMenu.Command
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.CommandProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.CommandProperty, Value)
		End Set
	End Property

	''' <summary>
	''' The audit properties from here through ConcurrencyId have no setter in this class, so their
	''' values change only through the base class data, not through this API.
	''' </summary>
	<Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityPersonaMenu.AddedBy
        Get
            Return CStr(Getter(PersonaSecurityPersonaMenus.AddedByProperty))
        End Get
    End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property AddedOn() As DateTime Implements IPersonaSecurityPersonaMenu.AddedOn
		Get
			Return CDate(Getter(PersonaSecurityPersonaMenus.AddedOnProperty))
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityPersonaMenu.ChangedBy
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.ChangedByProperty))
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IPersonaSecurityPersonaMenu.ChangedOn
		Get
			Return CDate(Getter(PersonaSecurityPersonaMenus.ChangedOnProperty))
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityPersonaMenu.ConcurrencyId
		Get
			' Returned as Long through CLng; the value can be read here but not set.
			Return CLng(Getter(PersonaSecurityPersonaMenus.ConcurrencyIdProperty))
		End Get
	End Property

	''' <summary>
	''' MenuId and ParentMenuId are both read and written as Long through the same Getter and Setter
	''' pattern.
	''' </summary>
	<Bindable(True)> _
	Public Overridable Property MenuId() As Long Implements IPersonaSecurityPersonaMenu.MenuId
		Get
			Return CLng(Getter(PersonaSecurityPersonaMenus.MenuIdProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.MenuIdProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property ParentMenuId() As Long Implements IPersonaSecurityPersonaMenu.ParentMenuId
		Get
			Return CLng(Getter(PersonaSecurityPersonaMenus.ParentMenuIdProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.ParentMenuIdProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property AccessPointCode() As String Implements IPersonaSecurityPersonaMenu.AccessPointCode
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.AccessPointCodeProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.AccessPointCodeProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property ToolTip() As String Implements IPersonaSecurityPersonaMenu.ToolTip
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.ToolTipProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.ToolTipProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property OrganizationUnitId() As String Implements IPersonaSecurityPersonaMenu.OrganizationUnitId
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.OrganizationUnitIdProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.OrganizationUnitIdProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property OrganizationId() As String Implements IPersonaSecurityPersonaMenu.OrganizationId
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.OrganizationIdProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.OrganizationIdProperty, Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable Property PersonaCode() As String Implements IPersonaSecurityPersonaMenu.PersonaCode
		Get
			Return CStr(Getter(PersonaSecurityPersonaMenus.PersonaCodeProperty))
		End Get
		Set
			Setter(PersonaSecurityPersonaMenus.PersonaCodeProperty, Value)
		End Set
	End Property

	''' <summary>
	''' Reads the local field instead of calling Getter, so this value does not go through the base
	''' class storage, and no setter exists here.
	''' </summary>
	<Bindable(True)> _
	Public Overridable ReadOnly Property CommandName() As String Implements IPersonaSecurityPersonaMenu.CommandName
		Get
			Return _CommandName
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property CommandType() As String Implements IPersonaSecurityPersonaMenu.CommandType
		Get
			Return _CommandType
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property CommandScheme() As String Implements IPersonaSecurityPersonaMenu.CommandScheme
		Get
			Return _CommandScheme
		End Get
	End Property

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Produces the descriptors that binding code uses to show this object's columns in a fixed
    ''' order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim pds As PropertyDescriptorCollection
        ' In Visual Basic the bound is the highest index, so props(16) has 17 slots, indices 0 to
        ' 16, one per name assigned below.
        Dim props(16) As String

        Dim attributes(0) As Attribute
        props(0) = "ActiveFlag"
        props(1) = "DisplayOrder"
        props(2) = "MenuCaption"
        props(3) = "ImageName"
        props(4) = "Command"
        props(5) = "AddedBy"
        props(6) = "AddedOn"
        props(7) = "ChangedBy"
        props(8) = "ChangedOn"
        props(9) = "ConcurrencyId"
        props(10) = "MenuId"
        props(11) = "ParentMenuId"
        props(12) = "AccessPointCode"
        props(13) = "ToolTip"
        props(14) = "OrganizationUnitId"
        props(15) = "OrganizationId"
        props(16) = "PersonaCode"
        ' Only properties carrying Bindable(True) are requested; every property in this class
        ' carries that attribute.
        attributes(0) = New BindableAttribute(True)
        ' Resolves the API type registered for the interface and asks the type cache for its
        ' properties that match the Bindable attribute.
        pds = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaMenu)), attributes)
        ' PropertyDescriptorCollection.Sort with a name array places the named descriptors first,
        ' in array order: ActiveFlag comes first and PersonaCode 17th. Any returned descriptor not
        ' named in props follows in alphabetical order, for example CommandName, CommandScheme and
        ' CommandType.
        Return pds.Sort(props)
    End Function

#End Region

End Class
End Namespace
