' Defines the record for one member of a role-based security group: its UniqueId, GroupId and
' UserId, audit and concurrency values, and an ObjectPermissions list. Every value is read or
' written by name through the base Getter and Setter, so each string must match the property name
' the base object knows. ContainerType ties each member to the RoleBasedSecurityGroupMembers
' collection. When members are reached through a group's Members list, the group schema's
' relationship supplies their GroupId from the owning group. A shared PropertyDescriptors returns
' the bindable properties in a fixed order for binding the type on its own.
Namespace RoleBasedSecurityInfo
''' <summary>
''' CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityGroupMember
''' </summary>

<Serializable()>
<System.ComponentModel.Description("Role Based Security Group Member")>
Public Class RoleBasedSecurityGroupMember
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember

#Region " Declarations "


#End Region

#Region " Parent Property " 


#End Region

#Region " " 


#End Region


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so the member starts without a backing DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        ' Wraps an existing DataRow, used when a member is built from loaded data.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema) 
	    ' Builds the object from a schema alone, without a container.
	    MyBase.New(Schema)

    End Sub

    ' Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Needed to rebuild a serialized member; the base class restores its state.
        MyBase.New(info, context)
    End Sub


#End Region

#Region " Initialization "


#End Region

#Region " ContainerType Property "

    Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds members, which the base class uses for this
            ' record.
            Return GetType(CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityGroupMembers)
        End Get
    End Property

#End Region

#Region " Properties "

    #Region " UniqueId "

    ''' <summary>
    ''' UniqueId is writable and stored by name like the other editable properties.
    ''' </summary>
    Public Overridable Property UniqueId As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.UniqueId
        '
        ' Access methods for the UniqueId property
        '
        Get
            Return Getter("UniqueId")
        End Get
        Set(Value As String)
            Setter("UniqueId", Value)
        End Set
    End Property


    #End Region  'UniqueId
    #Region " GroupId "

    ''' <summary>
    ''' Writable here, but under a group the relationship in the group schema fills it from the
    ''' parent's GroupId.
    ''' </summary>
    Public Overridable Property GroupId As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.GroupId
        '
        ' Access methods for the GroupId property
        '
        Get
            Return Getter("GroupId")
        End Get
        Set(Value As String)
            Setter("GroupId", Value)
        End Set
    End Property


    #End Region  'GroupId
    #Region " UserId "

    Public Overridable Property UserId As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.UserId
        '
        ' Access methods for the UserId property
        '
        Get
            Return Getter("UserId")
        End Get
        Set(Value As String)
            Setter("UserId", Value)
        End Set
    End Property


    #End Region  'UserId
    #Region " AddedBy "

    ''' <summary>
    ''' The audit and concurrency properties have no Set, so callers cannot change them through this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.AddedBy
        '
        ' Access methods for the AddedBy property
        '
        Get
            Return Getter("AddedBy")
        End Get
    End Property


    #End Region  'AddedBy
    #Region " AddedOn "

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.AddedOn
        '
        ' Access methods for the AddedOn property
        '
        Get
            Return Getter("AddedOn")
        End Get
    End Property


    #End Region  'AddedOn
    #Region " ChangedBy "

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.ChangedBy
        '
        ' Access methods for the ChangedBy property
        '
        Get
            Return Getter("ChangedBy")
        End Get
    End Property


    #End Region  'ChangedBy
    #Region " ChangedOn "

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.ChangedOn
        '
        ' Access methods for the ChangedOn property
        '
        Get
            Return Getter("ChangedOn")
        End Get
    End Property


    #End Region  'ChangedOn
    #Region " ConcurrencyId "

    Public Overridable ReadOnly Property ConcurrencyId As Decimal Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.ConcurrencyId
        '
        ' Access methods for the ConcurrencyId property
        '
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property


    #End Region  'ConcurrencyId
	#Region " ObjectPermissions "
	''' <summary>
	''' Read-only; the permissions collection is returned from the base object by name.
	''' </summary>
	Public Overridable ReadOnly Property ObjectPermissions As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember.ObjectPermissions
		Get
			Return Getter("ObjectPermissions")
		End Get
	End Property
	#End Region 

#End Region


#Region " PropertyDescriptors (Test Harness) "

    ''' <summary>
    ''' Same pattern as the group's: the bindable properties of the item type, sorted by the listed
    ''' names. ObjectPermissions is not in the sort list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        'This section is used when testing the class in isolation.
        Return Global.App.TypeCache.GetProperties( _
            Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)), _
            {New System.ComponentModel.BindableAttribute(True)}) _
            .Sort(New String() _
                    {"UniqueId", "GroupId", "UserId", _
                     "AddedBy", "AddedOn", "ChangedBy", _
                     "ChangedOn", "ConcurrencyId"})

    End Function

#End Region

End Class

End Namespace
