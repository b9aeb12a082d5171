' Wraps one security user group record as a business object whose fields are all read and written
' through the base class's Getter and Setter, keyed by a string that matches the field name. The
' constructors only forward to BusinessObject. They let a record be created empty, attached to a
' collection with or without a DataRow, built from a schema, or restored by serialization.
' ContainerType ties each instance to the SecurityUserGroups collection type. The shared
' PropertyDescriptors function supplies the bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.API.ApplicationInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace SecurityInfo

''' <summary>
''' The Description text names the type for designers, and Serializable goes with the
''' SerializationInfo constructor below.
''' </summary>
<Serializable(), Description("Security User Group")> _
Public Class SecurityUserGroup
		Inherits BusinessObject
		Implements ISecurityUserGroup

#Region " Constructors "

	Public Sub New()
		MyBase.New()
    End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing for the row, reaching the same two-argument base constructor as the
		' DataRow overload but with no row supplied.
		MyBase.new(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Called by the serialization runtime when an instance is restored; all rebuilding of
        ' state is left to BusinessObject.
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Specific Properties "

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports the collection type that holds these objects.
            Return GetType(SecurityUserGroups)
        End Get
    End Property

#End Region

#Region "GenerationRegion : New Standard Users"

    ''' <summary>
    ''' Each key given to Getter and Setter is the property's own name, so renaming a property
    ''' without changing its key string breaks the link to its stored field.
    ''' </summary>
    Public Overridable Property OrganizationId() As String  Implements ISecurityUserGroup.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String  Implements ISecurityUserGroup.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property UserGroup() As String  Implements ISecurityUserGroup.UserGroup
        Get
            Return Getter("UserGroup")
        End Get
        Set(Value As String)
            Setter("UserGroup", Value)
        End Set
    End Property


    Public Overridable Property UserGroupDescription() As String  Implements ISecurityUserGroup.UserGroupDescription
        Get
            Return Getter("UserGroupDescription")
        End Get
        Set(Value As String)
            Setter("UserGroupDescription", Value)
        End Set
    End Property


    Public Overridable Property AllowCompanyChangeFlag() As Boolean  Implements ISecurityUserGroup.AllowCompanyChangeFlag
        Get
            Return Getter("AllowCompanyChangeFlag")
        End Get
        Set(Value As Boolean)
            Setter("AllowCompanyChangeFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter, so callers cannot assign them through
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String  Implements ISecurityUserGroup.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime  Implements ISecurityUserGroup.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String  Implements ISecurityUserGroup.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime  Implements ISecurityUserGroup.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long  Implements ISecurityUserGroup.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' The child collections come from the same Getter as read-only references, and they are not in
    ''' the ordered list built by PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property GroupMembers() As ISecurityGroupMembers  Implements ISecurityUserGroup.GroupMembers
        Get
            Return Getter("GroupMembers")
        End Get
    End Property

    Public Overridable ReadOnly Property GroupPrivileges() As ISecurityGroupPrivileges  Implements ISecurityUserGroup.GroupPrivileges
        Get
            Return Getter("GroupPrivileges")
        End Get
    End Property

    Public Overridable ReadOnly Property MenuGroupAccesss() As ISecurityMenuGroupAccesss  Implements ISecurityUserGroup.MenuGroupAccesss
        Get
            Return Getter("MenuGroupAccesss")
        End Get
    End Property

    Public Overridable ReadOnly Property ApplicationCodeSecurities() As IApplicationCodeSecurities  Implements ISecurityUserGroup.ApplicationCodeSecurities
        Get
            Return Getter("ApplicationCodeSecurities")
        End Get
    End Property

    Public Overridable ReadOnly Property MetaDataQueryViewSecurities() As IMetaDataQueryViewSecurities  Implements ISecurityUserGroup.MetaDataQueryViewSecurities
        Get
            Return Getter("MetaDataQueryViewSecurities")
        End Get
    End Property

#End Region

#Region " New Standard Users PropertyDescriptors "

	''' <summary>
	''' Shadows hides the base class's shared PropertyDescriptors, so this list is returned only
	''' when the call is made through SecurityUserGroup.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() as PropertyDescriptorCollection

		Dim members As String()
		Dim attribs As Attribute()
		Dim properties As PropertyDescriptorCollection

		' ReDim takes upper bounds, so members holds ten names (indices 0 to 9) and attribs holds
		' one attribute.
		ReDim members(9)
		ReDim attribs(0)

		members(0) = "OrganizationId"
		members(1) = "OrganizationUnitId"
		members(2) = "UserGroup"
		members(3) = "UserGroupDescription"
		members(4) = "AllowCompanyChangeFlag"
		members(5) = "AddedBy"
		members(6) = "AddedOn"
		members(7) = "ChangedBy"
		members(8) = "ChangedOn"
		members(9) = "ConcurrencyId"

		attribs(0) = New BindableAttribute(True)

		' Finds the concrete API type registered for ISecurityUserGroup and asks the type cache
		' for its properties, passing the Bindable(True) attribute as the filter.
		properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISecurityUserGroup)), Attribs)

		' Sort with a name array puts the named descriptors first in the members order, so
		' OrganizationId comes first and ConcurrencyId tenth. Any other returned descriptors
		' follow alphabetically.
		return properties.Sort(Members)

	End Function

#End Region

End Class
End Namespace
