' Represents one security group privilege record as a business object, storing and reading every
' field through the base class's Getter and Setter under string keys. Ten fields can be set and
' five audit and concurrency fields can only be read. ContainerType ties each item to the
' SecurityGroupPrivileges collection. The shared PropertyDescriptors returns the bindable
' properties in a fixed display order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.Shared
Imports CALNENIX.Enumerations

Namespace SecurityInfo

	''' <summary>
	''' Security Group Privilege
	''' </summary>

	<Serializable> _
	<System.ComponentModel.Description("Security Group Privilege")> _
	Public Class SecurityGroupPrivilege
		Inherits BusinessObject
		Implements ISecurityGroupPrivilege
 
    '************************************ Constructors **********************************

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Supplies Nothing as the row, so the item is attached to a container without a DataRow
		''' being passed in.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.new(Schema)
		End Sub

		''' <summary>
		''' The serialization runtime looks for this (SerializationInfo, StreamingContext) signature
		''' when it rebuilds the object, so it must stay even though it only forwards to the base.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
						ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Names the collection type that holds these items; it must change along with
				' SecurityGroupPrivileges if that class is renamed.
				Return GetType(SecurityGroupPrivileges)
			End Get
		End Property

		' Key properties for ISecurityGroupPrivilege
 
		Public Overridable Overloads Property OrganizationId As String Implements ISecurityGroupPrivilege.OrganizationId 
			Get
				' Each accessor uses its own property name as the Getter/Setter key, and
				' PropertyDescriptors sorts by the same strings, so renaming a property means
				' changing both places.
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property OrganizationUnitId As String Implements ISecurityGroupPrivilege.OrganizationUnitId 
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property Operation As String Implements ISecurityGroupPrivilege.Operation 
			Get
				Return CType(Getter("Operation"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Operation", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property UserGroup As String Implements ISecurityGroupPrivilege.UserGroup 
			Get
				Return CType(Getter("UserGroup"), String)
			End Get
			Set(ByVal Value As String)
				Setter("UserGroup", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property [Application] As String Implements ISecurityGroupPrivilege.[Application] 
			Get
				Return CType(Getter("Application"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Application", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property TabLevel1 As String Implements ISecurityGroupPrivilege.TabLevel1 
			Get
				Return CType(Getter("TabLevel1"), String)
			End Get
			Set(ByVal Value As String)
				Setter("TabLevel1", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property TabLevel2 As String Implements ISecurityGroupPrivilege.TabLevel2 
			Get
				Return CType(Getter("TabLevel2"), String)
			End Get
			Set(ByVal Value As String)
				Setter("TabLevel2", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property TabLevel3 As String Implements ISecurityGroupPrivilege.TabLevel3 
			Get
				Return CType(Getter("TabLevel3"), String)
			End Get
			Set(ByVal Value As String)
				Setter("TabLevel3", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property OperationPrivilege As Integer Implements ISecurityGroupPrivilege.OperationPrivilege 
			Get
				' If Getter yields Nothing, CType converts it to 0, so an unset privilege reads as
				' zero instead of failing.
				Return CType(Getter("OperationPrivilege"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("OperationPrivilege", Value)
			End Set
		End Property
 
 
		''' <summary>
		''' The audit and concurrency fields have no Set accessor, so callers can read them but
		''' never assign them through this class.
		''' </summary>
		Public Overridable Overloads ReadOnly Property AddedBy() As String Implements ISecurityGroupPrivilege.AddedBy 
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property AddedOn() As Date Implements ISecurityGroupPrivilege.AddedOn 
			Get
				' If Getter yields Nothing, CType returns Date's default value rather than raising
				' an error.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements ISecurityGroupPrivilege.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ChangedOn() As Date Implements ISecurityGroupPrivilege.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ConcurrencyId() As Long Implements ISecurityGroupPrivilege.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property
 
 
		Public Overridable Overloads Property ContextHelpId As String Implements ISecurityGroupPrivilege.ContextHelpId 
			Get
				Return CType(Getter("ContextHelpId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ContextHelpId", Value)
			End Set
		End Property
 
 

		Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
				' VB array declarations give the upper bound, so sortlist(14) holds 15 names at
				' indexes 0 to 14, one per property; adding a property means raising the bound and
				' filling the new slot.
				Dim sortlist(14) As String
				Dim attrs(0) As System.Attribute
				sortlist(0) = "OrganizationId"
				sortlist(1) = "OrganizationUnitId"
				sortlist(2) = "Operation"
				sortlist(3) = "UserGroup"
				sortlist(4) = "Application"
				sortlist(5) = "TabLevel1"
				sortlist(6) = "TabLevel2"
				sortlist(7) = "TabLevel3"
				sortlist(8) = "OperationPrivilege"
				sortlist(9) = "AddedBy"
				sortlist(10) = "AddedOn"
				sortlist(11) = "ChangedBy"
				sortlist(12) = "ChangedOn"
				sortlist(13) = "ConcurrencyId"
				sortlist(14) = "ContextHelpId"
				' This single attribute is the filter, so the type cache is asked only for
				' properties marked Bindable(True).
				attrs(0) = New System.ComponentModel.BindableAttribute(True)
				' The concrete type is resolved from the interface through
				' App.GetAPITypeForInterface, so the descriptors come from whatever type that
				' mapping returns.
				Dim propertiesList As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege)), attrs)
				' PropertyDescriptorCollection.Sort places the properties named in sortlist first,
				' in array order, and puts any others after them in the collection's default
				' order.
				Return propertiesList.Sort(sortlist)
		End Function

End Class

End Namespace
