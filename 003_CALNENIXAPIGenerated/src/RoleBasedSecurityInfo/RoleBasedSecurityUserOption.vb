' Wraps one user's option record as a typed business object. Each property reads its value through
' the inherited Getter, using a key equal to the property name, and converts it with CType. Each
' writable property passes the new value to Setter under the same key. All construction is handed
' to CALNENIX.API.Core.BusinessObject, from a container with an optional DataRow, a schema, or
' serialization data. The shared PropertyDescriptors function lists the bindable properties of the
' API type resolved for the interface, in an order that follows the accessors below.
Namespace RoleBasedSecurityInfo
	''' <summary>
	''' Business object for one user's option row; its collection type is given by ContainerType.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("Role Based Security User Option")> _
Public Class RoleBasedSecurityUserOption
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption

#Region "Constructors"   
		''' <summary>
		''' The parameterless form passes nothing to the base, so no container, row or schema is
		''' supplied here.
		''' </summary>
		Public Sub New()
		MyBase.New()
		End Sub

Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Binds to a container without a data row.
		MyBase.New(Container, Nothing)
	End Sub

''' <summary>
''' Binds to an existing DataRow inside its container; the Container-only overload is this same base
''' call with Row set to Nothing.
''' </summary>
Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

''' <summary>
''' Builds from a schema alone, with no container or row.
''' </summary>
Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub
		''' <summary>
		''' This signature matches the one the .NET serialization runtime looks for when a type
		''' supplies custom serialization data; reading info is left entirely to the base.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region	

		''' <summary>
		''' Returns the Type object itself, so callers learn the collection class without creating
		''' an instance of it.
		''' </summary>
		Public Overrides Overloads ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(RoleBasedSecurityUserOptions)
		End Get
	End Property


#Region "Property Accessors"
''' <summary>
''' Each accessor below uses a literal key equal to its property name, which also appears in
''' PropertyDescriptors; renaming a property means changing all three strings together to keep them
''' aligned.
''' </summary>
Public Overridable Property UserId() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.UserId
		Get
		Return CType(Getter("UserId"),String)
		End Get
		Set(Value As String)
		Setter("UserId", Value)
		End Set
	End Property

Public Overridable Property SegmentControlFlag() As Boolean Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.SegmentControlFlag
		Get
		' If Getter returns Nothing, CType yields False here (0 for SecurityLevel, Nothing for
		' strings) instead of throwing.
		Return CType(Getter("SegmentControlFlag"),Boolean)
		End Get
		Set(Value As Boolean)
		Setter("SegmentControlFlag", Value)
		End Set
	End Property

Public Overridable Property Language() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.Language
		Get
		Return CType(Getter("Language"),String)
		End Get
		Set(Value As String)
		Setter("Language", Value)
		End Set
	End Property

Public Overridable Property SuperUserFlag() As Boolean Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.SuperUserFlag
		Get
		Return CType(Getter("SuperUserFlag"),Boolean)
		End Get
		Set(Value As Boolean)
		Setter("SuperUserFlag", Value)
		End Set
	End Property

Public Overridable Property ShowPortalFlag() As Boolean Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ShowPortalFlag
			Get
		Return CType(Getter("ShowPortalFlag"),Boolean)
		End Get
		Set(Value As Boolean)
		Setter("ShowPortalFlag", Value)
		End Set
	End Property

Public Overridable Property ShowWizardIntroFlag() As Boolean Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ShowWizardIntroFlag
			Get
		Return CType(Getter("ShowWizardIntroFlag"),Boolean)
		End Get
		Set(Value As Boolean)
		Setter("ShowWizardIntroFlag", Value)
		End Set
	End Property

''' <summary>
''' A fractional numeric value from Getter is rounded to even by CType, so 2.5 becomes 2 and 3.5
''' becomes 4.
''' </summary>
Public Overridable Property SecurityLevel() As Integer Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.SecurityLevel
		Get
		Return CType(Getter("SecurityLevel"),Integer)
		End Get
		Set(Value As Integer)
		Setter("SecurityLevel", Value)
		End Set
	End Property

Public Overridable Property BroadcastUserId() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.BroadcastUserId
		Get
		Return CType(Getter("BroadcastUserId"),String)
		End Get
		Set(Value As String)
		Setter("BroadcastUserId", Value)
		End Set
	End Property

Public Overridable Property BroadcastPassword() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.BroadcastPassword
		Get
		Return CType(Getter("BroadcastPassword"),String)
		End Get
		Set(Value As String)
		Setter("BroadcastPassword", Value)
		End Set
	End Property

Public Overridable Property ReplyToEmailAddress() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ReplyToEmailAddress
		Get
		Return CType(Getter("ReplyToEmailAddress"),String)
		End Get
		Set(Value As String)
		Setter("ReplyToEmailAddress", Value)
		End Set
	End Property

Public Overridable Property FaxEmailAddress() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.FaxEmailAddress
			Get
		Return CType(Getter("FaxEmailAddress"),String)
		End Get
		Set(Value As String)
		Setter("FaxEmailAddress", Value)
		End Set
	End Property

Public Overridable Property FaxName() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.FaxName
			Get
		Return CType(Getter("FaxName"),String)
		End Get
		Set(Value As String)
		Setter("FaxName", Value)
		End Set
	End Property

''' <summary>
''' The audit fields and ConcurrencyId are read-only here, so callers cannot set them through this
''' object.
''' </summary>
Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.AddedBy
		Get
		Return CType(Getter("AddedBy"),String)
		End Get
	End Property

''' <summary>
''' CType of Nothing to Date gives Date.MinValue rather than an error, so an unset AddedOn or
''' ChangedOn reads as that value.
''' </summary>
Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.AddedOn
		Get
		Return CType(Getter("AddedOn"),Date)
		End Get
	End Property

Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ChangedBy
		Get
		Return CType(Getter("ChangedBy"),String)
		End Get
	End Property

Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ChangedOn
		Get
		Return CType(Getter("ChangedOn"),Date)
		End Get
	End Property

''' <summary>
''' A Nothing value converts to 0D here, so an unset ConcurrencyId is indistinguishable from a
''' stored zero.
''' </summary>
Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption.ConcurrencyId
		Get
		Return CType(Getter("ConcurrencyId"),Decimal)
		End Get
	End Property

#End Region

#Region "Methods"

''' <summary>
''' Returns the bindable descriptors of the API type resolved for IRoleBasedSecurityUserOption,
''' ordered by the names listed below.
''' </summary>
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Holds the type cache's unsorted result until the final Sort.
		Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
		' The bound 16 gives 17 slots, one per name below; adding a property means raising it, or
		' the new assignment throws IndexOutOfRangeException.
		Dim properties(16) As String
		Dim attributes() As Attribute
		' One slot, for the single Bindable filter set below.
		ReDim attributes(0)
		' The index order here is the order callers receive descriptors in, from UserId at 0 to
		' ConcurrencyId at 16.
		properties(0) = "UserId"
		properties(1) = "SegmentControlFlag"
		properties(2) = "Language"
		properties(3) = "SuperUserFlag"
		properties(4) = "ShowPortalFlag"
		properties(5) = "ShowWizardIntroFlag"
		properties(6) = "SecurityLevel"
		properties(7) = "BroadcastUserId"
		properties(8) = "BroadcastPassword"
		properties(9) = "ReplyToEmailAddress"
		properties(10) = "FaxEmailAddress"
		properties(11) = "FaxName"
		properties(12) = "AddedBy"
		properties(13) = "AddedOn"
		properties(14) = "ChangedBy"
		properties(15) = "ChangedOn"
		properties(16) = "ConcurrencyId"
		' Only properties marked Bindable(True) come back from the type cache.
		attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' The concrete type is looked up from the interface at call time, so the descriptors
		' describe whichever class App maps to IRoleBasedSecurityUserOption. That class need not
		' be this one. Sort puts the descriptors named in properties first, in array order, and
		' any bindable property not listed follows alphabetically. A listed name with no matching
		' bindable property is simply absent from the result.
		descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOption)), attributes)
		' The order of this array, not declaration order, sets the descriptor order.
		Return descriptors.Sort(properties)
	End Function 	
#End Region
	End Class
End Namespace
