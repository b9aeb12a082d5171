' Presents a security user record as a bindable business object; each property reads its value,
' and writable ones also set it, through the Getter and Setter inherited from BusinessObject,
' keyed by a field name string. The constructors all forward to the base class, covering
' standalone, collection-bound, row-backed, schema-based and deserialized instances, while
' ContainerType names SecurityUsers as the owning collection type. The three call-center option
' codes each have a String twin that reads the same field and sets it by looking the text up in
' the current code's list. The shared PropertyDescriptors fixes the order in which the bindable
' properties are presented.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace SecurityInfo
''' <summary>
''' Serializable works with the SerializationInfo constructor further down, which hands the saved
''' state to the base class for rebuilding.
''' </summary>
<Serializable> _
<Description("Security User")> _
Public Class SecurityUser
	Inherits BusinessObject
	Implements CALNENIX.API.SecurityInfo.ISecurityUser

#Region " Class Members "
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes Nothing as the row, so the object belongs to the collection but starts with no
	''' DataRow behind it.
	''' </summary>
	Public Sub New(Container As Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	''' <summary>
	''' Binds the object to an existing DataRow inside its collection.
	''' </summary>
	Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Deserialization constructor; without it, instances marked Serializable could not be restored
	''' through the custom serialization path.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Tells the base class which collection type holds these objects.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(SecurityUsers)
		End Get
	End Property

#End Region

#Region " ISecurityUser Implementation "

	''' <summary>
	''' Each wrapper casts what Getter returns for the quoted name and passes writes to Setter under
	''' that same name, so the quoted string must match exactly; a typo would silently address a
	''' different field.
	''' </summary>
	Public Overridable Property UserId() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.UserId
		Get
			Return CType(Getter("UserId"), String)
		End Get
		Set(Value As String)
			Setter("UserId", Value)
		End Set
	End Property
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property
	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property
	Public Overridable Property Language() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.Language
		Get
			Return CType(Getter("Language"), String)
		End Get
		Set(Value As String)
			Setter("Language", Value)
		End Set
	End Property
	Public Overridable Property UserPassword() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.UserPassword
		Get
			Return CType(Getter("UserPassword"), String)
		End Get
		Set(Value As String)
			Setter("UserPassword", Value)
		End Set
	End Property
	Public Overridable Property UserDescription() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.UserDescription
		Get
			Return CType(Getter("UserDescription"), String)
		End Get
		Set(Value As String)
			Setter("UserDescription", Value)
		End Set
	End Property
	''' <summary>
	''' CType turns Nothing into False for a Boolean, so a field with no value reads as inactive
	''' rather than raising an error.
	''' </summary>
	Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property
	Public Overridable Property SecurityLevel() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.SecurityLevel
		Get
			Return CType(Getter("SecurityLevel"), String)
		End Get
		Set(Value As String)
			Setter("SecurityLevel", Value)
		End Set
	End Property
	Public Overridable Property SecurityOverrideFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.SecurityOverrideFlag
		Get
			Return CType(Getter("SecurityOverrideFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("SecurityOverrideFlag", Value)
		End Set
	End Property
	Public Overridable Property ShowPortalFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.ShowPortalFlag
		Get
			Return CType(Getter("ShowPortalFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("ShowPortalFlag", Value)
		End Set
	End Property
	Public Overridable Property EmailAddress() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.EmailAddress
		Get
			Return CType(Getter("EmailAddress"), String)
		End Get
		Set(Value As String)
			Setter("EmailAddress", Value)
		End Set
	End Property
	Public Overridable Property CallCenterUserOptionCode1() As Core.ICode Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode1
		Get
			Return CType(Getter("CallCenterUserOptionCode1"), ICode)
		End Get
		Set(Value As Core.ICode)
			Setter("CallCenterUserOptionCode1", Value)
		End Set
	End Property
	''' <summary>
	''' Not Overridable, unlike the code property it wraps, and it stores nothing of its own: both
	''' accessors work on the CallCenterUserOptionCode1 field.
	''' </summary>
	Public Property CallCenterUserOptionCode1String() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode1String
		Get
			' The second argument True asks Getter for a different form of the same field, and the
			' result is cast to String for display or binding.
			Return CType(Getter("CallCenterUserOptionCode1", True), String)
		End Get
		Set(Value As String)
			' The lookup goes through the List of the code object the property already holds, so a
			' code object must be present before text can be assigned; the matched entry is turned
			' back into a code object and stored through the ICode setter.
			CallCenterUserOptionCode1 = CallCenterUserOptionCode1.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property CallCenterUserOptionCode2() As Core.ICode Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode2
		Get
			Return CType(Getter("CallCenterUserOptionCode2"), ICode)
		End Get
		Set(Value As Core.ICode)
			Setter("CallCenterUserOptionCode2", Value)
		End Set
	End Property
	Public Property CallCenterUserOptionCode2String() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode2String
		Get
			Return CType(Getter("CallCenterUserOptionCode2", True), String)
		End Get
		Set(Value As String)
			' Same lookup as option code 1, but against the second option code's current list.
			CallCenterUserOptionCode2 = CallCenterUserOptionCode2.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property CallCenterUserOptionCode3() As Core.ICode Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode3
		Get
			Return CType(Getter("CallCenterUserOptionCode3"), ICode)
		End Get
		Set(Value As Core.ICode)
			Setter("CallCenterUserOptionCode3", Value)
		End Set
	End Property
	Public Property CallCenterUserOptionCode3String() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.CallCenterUserOptionCode3String
		Get
			Return CType(Getter("CallCenterUserOptionCode3", True), String)
		End Get
		Set(Value As String)
			' Same lookup again, against the third option code's list.
			CallCenterUserOptionCode3 = CallCenterUserOptionCode3.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property SuperUserFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.SuperUserFlag
		Get
			Return CType(Getter("SuperUserFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("SuperUserFlag", Value)
		End Set
	End Property
	Public Overridable Property ShowWizardIntroFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.ShowWizardIntroFlag
		Get
			Return CType(Getter("ShowWizardIntroFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("ShowWizardIntroFlag", Value)
		End Set
	End Property
	''' <summary>
	''' The audit fields and ConcurrencyId have no setters, so callers can read them but cannot
	''' assign them through this class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property
	''' <summary>
	''' If the field holds Nothing, CType yields the default Date value rather than failing.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityUser.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityUser.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property
	''' <summary>
	''' Reads as 0 when the field is empty, because CType turns Nothing into a Long's default.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.SecurityInfo.ISecurityUser.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property
	''' <summary>
	''' Child collections are returned through their interface types, and only the getter is
	''' offered, so the reference itself cannot be replaced from here.
	''' </summary>
	Public Overridable ReadOnly Property GroupMembers() As CALNENIX.API.SecurityInfo.ISecurityGroupMembers Implements CALNENIX.API.SecurityInfo.ISecurityUser.GroupMembers
		Get
			Return CType(Getter("GroupMembers"), CALNENIX.API.SecurityInfo.ISecurityGroupMembers)
		End Get
	End Property
	Public Overridable ReadOnly Property MenuFavorites() As CALNENIX.API.SecurityInfo.ISecurityMenuFavorites Implements CALNENIX.API.SecurityInfo.ISecurityUser.MenuFavorites
		Get
			Return CType(Getter("MenuFavorites"), CALNENIX.API.SecurityInfo.ISecurityMenuFavorites)
		End Get
	End Property
	Public Overridable Property SegmentControlFlag() As Boolean Implements CALNENIX.API.SecurityInfo.ISecurityUser.SegmentControlFlag
		Get
			Return CType(Getter("SegmentControlFlag"), Boolean)
		End Get
		Set(Value As Boolean)
			Setter("SegmentControlFlag", Value)
		End Set
	End Property
	Public Overridable Property BroadcastUserId() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.BroadcastUserId
		Get
			Return CType(Getter("BroadcastUserId"), String)
		End Get
		Set(Value As String)
			Setter("BroadcastUserId", Value)
		End Set
	End Property
	Public Overridable Property BroadcastPassword() As String Implements CALNENIX.API.SecurityInfo.ISecurityUser.BroadcastPassword
		Get
			Return CType(Getter("BroadcastPassword"), String)
		End Get
		Set(Value As String)
			Setter("BroadcastPassword", Value)
		End Set
	End Property
	Public Overridable ReadOnly Property CustomerSegmentControls() As CALNENIX.API.CustomerInfo.ICustomerSegmentControls Implements CALNENIX.API.SecurityInfo.ISecurityUser.CustomerSegmentControls
		Get
			Return CType(Getter("CustomerSegmentControls"), CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
		End Get
	End Property
	Public Overridable ReadOnly Property ProductQuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks Implements CALNENIX.API.SecurityInfo.ISecurityUser.ProductQuickPicks
		Get
			Return CType(Getter("ProductQuickPicks"), CALNENIX.API.ProductInfo.IProductQuickPicks)
		End Get
	End Property
	Public Overridable ReadOnly Property ReportingScheduleSetupList() As CALNENIX.API.ReportingInfo.IReportingScheduleSetupList Implements CALNENIX.API.SecurityInfo.ISecurityUser.ReportingScheduleSetupList
		Get
			Return CType(Getter("ReportingScheduleSetupList"), CALNENIX.API.ReportingInfo.IReportingScheduleSetupList)
		End Get
	End Property

#End Region

#Region " Business Object Overrides "

	''' <summary>
	''' Shadows hides the base class member of the same name, so callers get this list only when
	''' they call it through SecurityUser.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim attributes As Attribute()
		Dim properties As PropertyDescriptorCollection
		' VB array bounds are inclusive, so names(23) holds 24 entries, one per scalar field from
		' UserId to BroadcastPassword.
		Dim names(23) As String
		' A single-element filter array; the one attribute is set just before the lookup.
		attributes = New Attribute(0) {}
		names(0) = "UserId"
		names(1) = "OrganizationId"
		names(2) = "OrganizationUnitId"
		names(3) = "Language"
		names(4) = "UserPassword"
		names(5) = "UserDescription"
		names(6) = "ActiveFlag"
		names(7) = "SecurityLevel"
		names(8) = "SecurityOverrideFlag"
		names(9) = "ShowPortalFlag"
		names(10) = "EmailAddress"
		names(11) = "CallCenterUserOptionCode1"
		names(12) = "CallCenterUserOptionCode2"
		names(13) = "CallCenterUserOptionCode3"
		names(14) = "SuperUserFlag"
		names(15) = "ShowWizardIntroFlag"
		names(16) = "AddedBy"
		names(17) = "AddedOn"
		names(18) = "ChangedBy"
		names(19) = "ChangedOn"
		names(20) = "ConcurrencyId"
		names(21) = "SegmentControlFlag"
		names(22) = "BroadcastUserId"
		names(23) = "BroadcastPassword"
		' Only properties marked Bindable(True) are returned, so the resulting collection is
		' limited to those meant for data binding.
		attributes(0) = New BindableAttribute(True)
		' Resolves the concrete API type registered for ISecurityUser and reads its properties
		' through the type cache instead of reflecting on this class directly.
		properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityUser)), attributes)
		' PropertyDescriptorCollection.Sort puts the named properties first in array order, then
		' appends the rest in the default order; for example, UserId comes first and
		' BroadcastPassword is 24th, and any returned property missing from the list, such as a
		' String twin or a child collection, follows after them.
		Return properties.Sort(names)
	End Function

#End Region

End Class
End Namespace
