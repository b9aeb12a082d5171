' Represents one persona security group as a serializable business object whose scalar fields
' (identifiers, name, description, flags, audit stamps, concurrency id, organization codes) are
' read and written by name through the base class's Getter and Setter, so each string key must
' match a field the base class knows. Related lists such as members, access points and
' applications come from the same Getter and are cast to their interfaces, while the two
' permission views sit in Friend fields. The assign, unassign, fill, synchronize and save
' operations all throw NotImplementedException here and do work only where a subclass overrides
' them. The shared PropertyDescriptors method gives data binding an ordered set of the group's
' bindable properties. Option Strict On is why every Getter result passes through CStr, CBool,
' CDate, CLng or DirectCast.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Interfaces.DataUtility
Imports CALNENIX.API.Core.DataUtility

#End Region


Namespace PersonaSecurityInfo

#Region " PersonaSecurityGroup "

''' <summary>
''' Persona Security Group
''' </summary>
<Serializable()> _
<Description("Persona Security Group")> _
Public Class PersonaSecurityGroup
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup


#Region " Member Variables "

    ''' <summary>
    ''' Backs the read-only MemberPermissions property; nothing in this class assigns it, but being
    ''' Friend it can be set by other code in the same assembly, and until then the property returns
    ''' Nothing.
    ''' </summary>
    Friend _MemberPermissions As DataView

    ''' <summary>
    ''' Backs NonMemberPermissions in the same way, and is likewise Nothing until code in the
    ''' assembly assigns it.
    ''' </summary>
    Friend _NonMemberPermissions As DataView

#End Region

#Region " Class Implementation "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing CType(Nothing, DataRow) instead of a bare Nothing selects the base constructor
        ' that takes a container and a DataRow, making this the same as the two-argument form with
        ' no row.
        MyBase.new(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' This is the signature .NET serialization uses to rebuild an ISerializable object; it hands
    ''' the stored state straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports PersonaSecurityGroups as the container type, overriding whatever the base
            ' class would return.
            Return GetType(PersonaSecurityGroups)
        End Get
    End Property

#End Region

    Public Overridable Property GroupId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.GroupId
        Get
            ' Getter returns Object, so the CStr is required under Option Strict; it turns Nothing
            ' into Nothing but throws InvalidCastException if the stored value is DBNull or cannot
            ' become a string.
            Return CStr(Getter("GroupId"))
        End Get
        Set(value As String)
            ' The field name is a plain string, so the compiler cannot check it against the names
            ' Getter uses; the getter above and this setter must spell it the same.
            Setter("GroupId", value)
        End Set
    End Property

    Public Overridable Property GroupName As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.GroupName
        Get
            Return CStr(Getter("GroupName"))
        End Get
        Set(value As String)
            Setter("GroupName", value)
        End Set
    End Property

    Public Overridable Property GroupDescription As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.GroupDescription
        Get
            Return CStr(Getter("GroupDescription"))
        End Get
        Set(value As String)
            Setter("GroupDescription", value)
        End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.ActiveFlag
        Get
            ' CBool yields False when Getter returns Nothing.
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(value As Boolean)
            Setter("ActiveFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' This class gives the audit fields and ConcurrencyId no setter, so they cannot be changed
    ''' through these properties.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AddedOn
        Get
            ' CDate turns a Nothing result into Date.MinValue rather than throwing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.ConcurrencyId
        Get
            ' CLng gives 0 when Getter returns Nothing.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property Members As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.Members
        Get
            ' DirectCast passes Nothing through unchanged but throws InvalidCastException if
            ' Getter returns an object that does not implement the members interface; the other
            ' list properties below behave the same.
            Return DirectCast(Getter("Members"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
        End Get
    End Property

    ''' <summary>
    ''' Each Can... flag follows this pattern of CBool over Getter plus Setter under one name, and
    ''' each name also appears in PropertyDescriptors, so renaming a flag means changing both
    ''' places.
    ''' </summary>
    Public Overridable Property CanUseApplicationDesigner As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseApplicationDesigner
        Get
            Return CBool(Getter("CanUseApplicationDesigner"))
        End Get
        Set(value As Boolean)
            Setter("CanUseApplicationDesigner", value)
        End Set
    End Property

    Public Overridable Property CanUseDatabaseDesigner As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseDatabaseDesigner
        Get
            Return CBool(Getter("CanUseDatabaseDesigner"))
        End Get
        Set(value As Boolean)
            Setter("CanUseDatabaseDesigner", value)
        End Set
    End Property

    Public Overridable Property CanPublishScreens As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanPublishScreens
        Get
            Return CBool(Getter("CanPublishScreens"))
        End Get
        Set(value As Boolean)
            Setter("CanPublishScreens", value)
        End Set
    End Property

    Public Overridable ReadOnly Property MemberAccesspoints As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.MemberAccesspoints
        Get
            Return DirectCast(Getter("MemberAccesspoints"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions)
        End Get
    End Property

    Public Overridable ReadOnly Property NonMembers As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.NonMembers
        Get
            Return DirectCast(Getter("NonMembers"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
        End Get
    End Property

    Public Overridable ReadOnly Property NonMemberAccesspoints As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.NonMemberAccesspoints
        Get
            Return DirectCast(Getter("NonMemberAccesspoints"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)
        End Get
    End Property

    Public Overridable ReadOnly Property MemberApplicationPermissions As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.MemberApplicationPermissions
        Get
            Return DirectCast(Getter("MemberApplicationPermissions"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
        End Get
    End Property

    Public Overridable ReadOnly Property AllApplications As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AllApplications
        Get
            Return DirectCast(Getter("AllApplications"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications)
        End Get
    End Property

    Public Overridable ReadOnly Property MemberPermissions As DataView Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.MemberPermissions
        Get
            ' Returns the field as stored, without going through Getter, so it reflects only what
            ' was last assigned to _MemberPermissions.
            Return _MemberPermissions
        End Get
    End Property

    Public Overridable ReadOnly Property NonMemberPermissions As DataView Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.NonMemberPermissions
        Get
            Return _NonMemberPermissions
        End Get
    End Property

    Public Overridable ReadOnly Property AllPossibleMembers As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AllPossibleMembers
        Get
            Return DirectCast(Getter("AllPossibleMembers"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
        End Get
    End Property

    Public Overridable ReadOnly Property AllAccesspoints As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AllAccesspoints
        Get
            Return DirectCast(Getter("AllAccesspoints"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)
        End Get
    End Property

    ''' <summary>
    ''' Holds an ICode object rather than a raw id; OrganizationIdString reads and writes the same
    ''' field as text.
    ''' </summary>
    Public Overridable Property OrganizationId As CALNENIX.API.Core.ICode Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.OrganizationId
        Get
            Return DirectCast(Getter("OrganizationId"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("OrganizationId", value)
        End Set
    End Property

    Public Property OrganizationIdString As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.OrganizationIdString
        Get
            ' Getter is called with a second argument of True here, unlike in the ICode property,
            ' and the result is converted to a string.
            Return CStr(Getter("OrganizationId", True))
        End Get
        Set(value As String)
            ' Looks the text up in the list reached from the current OrganizationId and stores the
            ' resulting code object through the ICode setter, so OrganizationId must not be
            ' Nothing when this runs.
            OrganizationId = OrganizationId.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As CALNENIX.API.Core.ICode Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.OrganizationUnitId
        Get
            Return DirectCast(Getter("OrganizationUnitId"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("OrganizationUnitId", value)
        End Set
    End Property

    Public Property OrganizationUnitIdString As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.OrganizationUnitIdString
        Get
            Return CStr(Getter("OrganizationUnitId", True))
        End Get
        Set(value As String)
            ' Same lookup as OrganizationIdString, through the current OrganizationUnitId, which
            ' likewise must not be Nothing.
            OrganizationUnitId = OrganizationUnitId.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable ReadOnly Property MemberUserViewOnly As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.MemberUserViewOnly
        Get
            Return DirectCast(Getter("MemberUserViewOnly"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList)
        End Get
    End Property

    Public Overridable Property CanUseDebugTools As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseDebugTools
        Get
            Return CBool(Getter("CanUseDebugTools"))
        End Get
        Set(value As Boolean)
            Setter("CanUseDebugTools", value)
        End Set
    End Property

    Public Overridable Property CanUseVisualStyleDesigner As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseVisualStyleDesigner
        Get
            Return CBool(Getter("CanUseVisualStyleDesigner"))
        End Get
        Set(value As Boolean)
            Setter("CanUseVisualStyleDesigner", value)
        End Set
    End Property

    Public Overridable Property CanUseWebDesigner As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseWebDesigner
        Get
            Return CBool(Getter("CanUseWebDesigner"))
        End Get
        Set(value As Boolean)
            Setter("CanUseWebDesigner", value)
        End Set
    End Property

    Public Overridable Property CanUseUnifiedSearch As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseUnifiedSearch
        Get
            Return CBool(Getter("CanUseUnifiedSearch"))
        End Get
        Set(value As Boolean)
            Setter("CanUseUnifiedSearch", value)
        End Set
    End Property

    Public Overridable Property CanUseWebServicesDesigner As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanUseWebServicesDesigner
        Get
            Return CBool(Getter("CanUseWebServicesDesigner"))
        End Get
        Set(value As Boolean)
            Setter("CanUseWebServicesDesigner", value)
        End Set
    End Property

    Public Overridable Property CanPublishWebServices As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.CanPublishWebServices
        Get
            Return CBool(Getter("CanPublishWebServices"))
        End Get
        Set(value As Boolean)
            Setter("CanPublishWebServices", value)
        End Set
    End Property

    ''' <summary>
    ''' Every call throws NotImplementedException; being Overridable, this member does something
    ''' only in a subclass that overrides it, and the same holds for each assign, unassign, fill,
    ''' synchronize and save method below.
    ''' </summary>
    Public Overridable Sub AssignMember(ByVal UserId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignMember
        Throw New NotImplementedException(" AssignMember is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub AssignMemberAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignMemberAll
        Throw New NotImplementedException(" AssignMemberAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignMember(ByVal UserId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignMember
        Throw New NotImplementedException(" UnAssignMember is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignMemberAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignMemberAll
        Throw New NotImplementedException(" UnAssignMemberAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub AssignAccesspoint(ByVal AccesspointCode As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignAccesspoint
        Throw New NotImplementedException(" AssignAccesspoint is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub AssignAccesspointAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignAccesspointAll
        Throw New NotImplementedException(" AssignAccesspointAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignAccesspoint(ByVal AccesspointCode As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignAccesspoint
        Throw New NotImplementedException(" UnAssignAccesspoint is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignAccesspointAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignAccesspointAll
        Throw New NotImplementedException(" UnAssignAccesspointAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub FillApplicationPermissions(ByVal Application As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.FillApplicationPermissions
        Throw New NotImplementedException(" FillApplicationPermissions is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub AssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignApplicationPermission
        Throw New NotImplementedException(" AssignApplicationPermission is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub AssignApplicationPermissionAll(ByVal Application As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.AssignApplicationPermissionAll
        Throw New NotImplementedException(" AssignApplicationPermissionAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignApplicationPermission
        Throw New NotImplementedException(" UnAssignApplicationPermission is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub UnAssignApplicationPermissionAll(ByVal Application As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.UnAssignApplicationPermissionAll
        Throw New NotImplementedException(" UnAssignApplicationPermissionAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' IsNewGroup defaults to False, but the body throws before the argument is used.
    ''' </summary>
    Public Overridable Sub SynchronizeWithBOEnvironment(Optional ByVal IsNewGroup As Boolean = False) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.SynchronizeWithBOEnvironment
        Throw New NotImplementedException(" SynchronizeWithBOEnvironment is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Declared to return Boolean, yet never returns here; callers get the exception, not False.
    ''' </summary>
    Public Overridable Function SaveApplicationPermissions(ByVal ApplicationPermissionsTable As DataTable) As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup.SaveApplicationPermissions
        Throw New NotImplementedException(" SaveApplicationPermissions is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Fetches the properties of the API type that [Global].App maps to IPersonaSecurityGroup,
    ''' filtered by a BindableAttribute(True) attribute array, and returns them reordered by a fixed
    ''' list of names.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Descriptors As PropertyDescriptorCollection
        ' The 19 is an upper bound, so the array holds 20 names at indices 0 to 19; adding a name
        ' means raising this bound, or the new assignment throws IndexOutOfRangeException.
        Dim Properties(19) As String
        Dim Attributes(0) As Attribute
        Properties(0) = "GroupId"
        Properties(1) = "GroupName"
        Properties(2) = "GroupDescription"
        Properties(3) = "ActiveFlag"
        Properties(4) = "AddedBy"
        Properties(5) = "AddedOn"
        Properties(6) = "ChangedBy"
        Properties(7) = "ChangedOn"
        Properties(8) = "ConcurrencyId"
        Properties(9) = "CanUseApplicationDesigner"
        Properties(10) = "CanUseDatabaseDesigner"
        Properties(11) = "CanPublishScreens"
        ' The ICode properties are listed by name, while the String companions and the collection
        ' properties are not, so any of those that come back from GetProperties sort after the
        ' twenty named here.
        Properties(12) = "OrganizationId"
        Properties(13) = "OrganizationUnitId"
        Properties(14) = "CanUseDebugTools"
        Properties(15) = "CanUseVisualStyleDesigner"
        Properties(16) = "CanUseWebDesigner"
        Properties(17) = "CanUseUnifiedSearch"
        Properties(18) = "CanUseWebServicesDesigner"
        Properties(19) = "CanPublishWebServices"
        ' The only element of the attribute array passed to TypeCache.GetProperties as its filter.
        Attributes(0) = New BindableAttribute(True)
        ' Descriptors come from the type [Global].App associates with the interface, not from
        ' GetType(PersonaSecurityGroup), so binding sees that type's properties.
        Descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)), Attributes)
        ' Sort(String()) returns a new collection with the named descriptors first in array order,
        ' e.g. GroupId at position 0 and CanPublishWebServices at 19 when all twenty are found,
        ' followed by any others in the collection's default order.
        Return Descriptors.Sort(Properties)
    End Function

End Class

#End Region

End Namespace
