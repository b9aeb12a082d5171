Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.RoleBasedSecurityInfo



Namespace RoleBasedSecurityInfo
    ''' <summary>
    ''' Role Based Security User object
    ''' </summary>
    <Serializable(), Description("Role Based Security User")>
    Public Class RoleBasedSecurityUser
        Inherits BusinessObject
        Implements IRoleBasedSecurityUser

#Region " Class 'CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityUser' "

#Region " Shared "

        ''' <summary>
        ''' Returns the bindable <see cref="PropertyDescriptor">property descriptors</see> for this class
        ''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' This empty array is replaced on the next assignment, so its size has no effect on
			' the result.
			Dim Names(-1) As String
			Dim Attributes(0) As Attribute
			' The order here is the order of the returned descriptors, because Sort applies these
			' names first. Any property not listed comes after them in the collection's default
			' order. A property renamed without updating this list falls into that default group.
			Names = {"UserId", "Password", "UserName", "Description", "ActiveFlag", "LastLoginDateTime", _
					 "LastLogoutDateTime", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			' This single attribute is the filter argument passed with the type lookup below.
			Attributes(0) = New BindableAttribute(True)
			' Descriptors come from the API type registered for IRoleBasedSecurityUser, which is
			' not necessarily this class. A registered subclass therefore supplies its own
			' properties here.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IRoleBasedSecurityUser)), Attributes).Sort(Names)
		End Function

#End Region

#Region " Construction "

        ''' <summary>
        ''' Creates an empty business object with no event handlers or controls.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attached a business object to a container, no row is attached, so it is assumed to be a new object
        ''' </summary>
        ''' <param name="Container"></param>
        ''' <remarks>Primarily used by the Collection.Add method</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passing Nothing as the row is what marks the object as new rather than loaded.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches a business object to a container and row in a collection
        ''' </summary>
        ''' <param name="Container">Container for data row</param>
        ''' <param name="Row">Data row to which to bind business object</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a business object not attached to and container nor a row.
        ''' </summary>
        ''' <param name="Schema">The schema tied to the business object</param>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Serialization "

		''' <summary>
		''' Creates the business object from serialized data.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Properties "

        ''' <summary>This property returns the type of the collection in which this object would be found, if any</summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' This must name the collection type that holds these users. Changing it separates
                ' the item from its container type.
                Return GetType(RoleBasedSecurityUsers)
            End Get
        End Property

#End Region

#End Region

#Region " Class 'CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityUser' Implementation of CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser"

#Region " Properties "

#Region " System.String properties "

        ''' <summary>Gets or sets the Users's user id</summary>
        Public Overridable Property UserId() As String Implements IRoleBasedSecurityUser.UserId
            Get
                ' The string key must match the property name used by the data layer and the Names
                ' list above. A rename that misses either one breaks the lookup.
                Return CType(Getter("UserId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("UserId", Value)
            End Set
        End Property

        ''' <summary>Gets or sets password of user</summary>
        Public Overridable Property Password() As String Implements IRoleBasedSecurityUser.Password
            Get
                Return CType(Getter("Password"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Password", Value)
            End Set
        End Property

        ''' <summary>Gets or sets Name of user, Windows or otherwise</summary>
        Public Overridable Property UserName() As String Implements IRoleBasedSecurityUser.UserName
            Get
                Return CType(Getter("UserName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("UserName", Value)
            End Set
        End Property

        ''' <summary>Gets or sets description of user</summary>
        Public Overridable Property Description() As String Implements IRoleBasedSecurityUser.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>Gets or sets flag to denote user active status</summary>
        Public Overridable Property ActiveFlag() As Boolean Implements IRoleBasedSecurityUser.ActiveFlag
            Get
                ' CType turns Nothing into False, so a value that was never set reads as inactive
                ' rather than failing.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

#End Region

#Region " System.DateTime properties "
        ''' <summary>Gets or sets the date/time of the last logon</summary>
        Public Overridable Property LastLoginDateTime() As System.DateTime Implements IRoleBasedSecurityUser.LastLoginDateTime
            Get
                ' CType turns Nothing into DateTime.MinValue, so a user who never logged in reads
                ' as that date rather than failing.
                Return CType(Getter("LastLoginDateTime"), DateTime)
            End Get
            Set(ByVal Value As System.DateTime)
                Setter("LastLoginDateTime", Value)
            End Set
        End Property

        ''' <summary>Gets or sets the date/time of the last logout</summary>
        Public Overridable Property LastLogoutDateTime() As System.DateTime Implements IRoleBasedSecurityUser.LastLogoutDateTime
            Get
                Return CType(Getter("LastLogoutDateTime"), DateTime)
            End Get
            Set(ByVal Value As System.DateTime)
                Setter("LastLogoutDateTime", Value)
            End Set
        End Property
#End Region

#Region " Record audit properties "

        ''' <summary>Gets the id of the user who added the record</summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IRoleBasedSecurityUser.AddedBy
            Get
                ' The audit properties have no setter here, so callers cannot assign them through
                ' this object.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>Gets date/time of record's creation</summary>
        Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IRoleBasedSecurityUser.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        ''' <summary>Gets last modifier of user information</summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IRoleBasedSecurityUser.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>Gets last modification date for user record</summary>
        Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IRoleBasedSecurityUser.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

#End Region

#Region " System.Decimal properties "

        ''' <summary>Gets the concurrency ID of the record</summary>
        Public Overridable ReadOnly Property ConcurrencyId() As System.Decimal Implements IRoleBasedSecurityUser.ConcurrencyId
            Get
                ' CType turns Nothing into 0.
                Return CType(Getter("ConcurrencyId"), System.Decimal)
            End Get
        End Property

#End Region

#Region " Interface type properties "

        ''' <summary>Gets group membership information</summary>
        Public Overridable ReadOnly Property GroupMembers() As IRoleBasedSecurityGroupMembers Implements IRoleBasedSecurityUser.GroupMembers
            Get
                ' The typed Getter returns the child collection under the key "GroupMembers". That
                ' key must stay in step with the property name.
                Return CType(Getter(Of IRoleBasedSecurityGroupMembers)("GroupMembers"), IRoleBasedSecurityGroupMembers)
            End Get
        End Property

        ''' <summary>Gets user preference information</summary>
        Public Overridable ReadOnly Property RoleBasedUserOptions() As IRoleBasedSecurityUserOptions Implements IRoleBasedSecurityUser.RoleBasedUserOptions
            Get
                Return CType(Getter(Of IRoleBasedSecurityUserOptions)("RoleBasedUserOptions"), IRoleBasedSecurityUserOptions)
            End Get
        End Property

#End Region

#End Region

#End Region

    End Class
End Namespace
