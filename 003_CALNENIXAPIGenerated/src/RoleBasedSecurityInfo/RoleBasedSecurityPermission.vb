' Wraps one role-based security permission record as a business object whose typed properties read
' and write named values through the base class's Getter and Setter. The constructors only pass a
' container, a data row, a schema or serialization data on to BusinessObject, so any storage of
' values lives there. Audit and concurrency values have getters only, while the identifier, name
' and active flag can also be set. The shared PropertyDescriptors function gives the bindable
' properties of the interface's API type in a fixed column order.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core

Namespace RoleBasedSecurityInfo
<Serializable>
<System.ComponentModel.Description("Role Based Security Permission")>
Public Class RoleBasedSecurityPermission
	Inherits BusinessObject
	Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission
    ''' <summary>
    ''' Passes nothing to the base, so how the object gets its container or values then depends on
    ''' BusinessObject.
    ''' </summary>
    Public Sub New()
		MyBase.New()
    End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Same as the two-argument form with Row set to Nothing.
		MyBase.New(Container, Nothing)
    End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
    End Sub
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
    End Sub
	''' <summary>
	''' Deserialization constructor used by the runtime's formatters for this Serializable class; it
	''' hands info and context straight to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
	Public	Overrides ReadOnly Property ContainerType() As Global.System.Type
		Get
			' This links the item to its collection type, whose InitializeSchema defines the
			' columns these properties read.
			Return GetType(RoleBasedSecurityPermissions)
        End Get
	End Property
    ''' <summary>
    ''' Each Getter and Setter key must match a property Name in the collection's schema, or the
    ''' value is not found.
    ''' </summary>
    Public Overridable Property PermissionId() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.PermissionId
        Get
            ' With Option Strict Off, CType converts the returned Object at run time, and a value
            ' that can't become a String throws InvalidCastException.
            Return CType(Getter("PermissionId"), String)
        End Get
        Set
            Setter("PermissionId", Value)
        End Set
    End Property
    Public Overridable Property PermissionName() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.PermissionName
        Get
            Return CType(Getter("PermissionName"), String)
        End Get
        Set
            Setter("PermissionName", Value)
        End Set
    End Property
    '''<exclude/>
    Public Overridable Property ActiveFlag() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.ActiveFlag
        Get
            ' The flag is typed as a String, not a Boolean, so whatever the row holds comes back
            ' as text.
            Return CType(Getter("ActiveFlag"), String)
        End Get
        Set
            Setter("ActiveFlag", Value)
        End Set
    End Property
    '''<exclude/>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.AddedBy
        Get
            ' There is no Set block, so this and the other audit fields below can't be written
            ' through this class.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    '''<exclude/>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.AddedOn
        Get
            ' If Getter returns Nothing, CType yields the default DateTime rather than throwing.
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property
    '''<exclude/>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    '''<exclude/>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property
    '''<exclude/>
    Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Decimal)
        End Get
    End Property
	Public Overridable ReadOnly Property ObjectPermissions() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission.ObjectPermissions
		Get
			' Read-only, so callers get whatever object-permissions collection the Getter returns
			' and can't replace it through this property.
			Return CType(Getter("ObjectPermissions"), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions)
        End Get
	End Property
	''' <summary>
	''' Shared and Shadows, so it is called on the type and hides, rather than overrides, the base
	''' class's PropertyDescriptors.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection
		' In Visual Basic the bound 7 gives eight slots, 0 to 7, one for each name below.
		Dim FieldNamesInOrder(7) as String
		' A single-element array holding the one attribute filter passed to GetProperties.
		Dim attributes(0) as System.Attribute
		FieldNamesInOrder(0) = "PermissionId"
		FieldNamesInOrder(1) = "PermissionName"
		FieldNamesInOrder(2) = "ActiveFlag"
		FieldNamesInOrder(3) = "AddedBy"
		FieldNamesInOrder(4) = "AddedOn"
		FieldNamesInOrder(5) = "ChangedBy"
		FieldNamesInOrder(6) = "ChangedOn"
		FieldNamesInOrder(7) = "ConcurrencyId"
		attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' Only properties matching the Bindable(True) attribute are asked for.
		Dim pdc as System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(APP.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)),attributes)
		' Sort puts the listed names first, in this order, and any other property, such as
		' ObjectPermissions, after them.
		Return pdc.Sort(FieldNamesInOrder)
    End Function
End Class
End Namespace
