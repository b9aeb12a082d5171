' Exposes one customer activity record as a bindable business object whose values all flow through
' the base class's name-keyed Getter and Setter, each property passing its own name as the key.
' Coded fields come in pairs: an ICode property cast from Getter, and a String companion that
' reads Getter with an extra True argument and writes by looking the text up in the current code
' object's List. Related records such as customers, letters, plans and sub-collections are exposed
' read-only through the same Getter. A group of Friend fields backs counts and display texts that
' this class reads but never assigns. The shared PropertyDescriptors function returns the bindable
' descriptors with 84 named data properties placed first in a fixed order.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo
'''<summary>Customer Activity View</summary>
<Global.System.Serializable(), Global.System.ComponentModel.Description("Customer Activity View")> _
Public Class CustomerActivityView
    Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerActivityView

	''' <summary>
	''' Backing values for MoreSubjectsCount, AttachmentsCount and ReferenceProductsCount. They are
	''' Friend so other code in the assembly can fill them, because nothing in this class writes
	''' them. Until then they hold the Int32 default of 0, whatever the related collections contain.
	''' </summary>
	Friend _MoreSubjectsCount As System.Int32
	Friend _AttachmentsCount As System.Int32
	Friend _ReferenceProductsCount As System.Int32
	''' <summary>
	''' Display strings returned by the read-only text, tooltip and icon properties. Each starts as
	''' String.Empty, so those properties return an empty string rather than Nothing until assembly
	''' code assigns a value.
	''' </summary>
	Friend _ResolvedText As String = String.Empty
	Friend _EmailToolTip As String = String.Empty
	Friend _AttachmentToolTip As String = String.Empty
	Friend _ResolveToolTip As String = String.Empty
	Friend _TopicSubject As String = String.Empty
	Friend _EmailImageIcon As String = String.Empty
	Friend _ResolutionImageIcon As String = String.Empty
	Friend _CommentImageIcon As String = String.Empty
	Friend _AttachmentImageIcon As String = String.Empty
	Friend _OverdueText As String = String.Empty

	''' <summary>
	''' Parameterless constructor that goes straight to the base class with no container, row or
	''' schema. Any wiring the getters rely on must come from the base class or later setup.
	''' </summary>
	Public Sub New()
		Call MyBase.New
	End Sub
	''' <summary>
	''' Attaches the object to a collection but passes Nothing as the row, so no existing DataRow is
	''' supplied at construction time.
	''' </summary>
	Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection)
		Call MyBase.New(Container, Nothing)
	End Sub
	''' <summary>
	''' Used when both the owning collection and an existing DataRow are at hand; both arguments go
	''' to the base class unchanged.
	''' </summary>
	Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection, Row as DataRow)
		Call MyBase.New(Container, Row)
	End Sub
	''' <summary>
	''' Builds the object from a schema alone, without a container or row.
	''' </summary>
	Public Sub New(Schema as CALNENIX.API.Core.ISchema)
		Call MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Has the (SerializationInfo, StreamingContext) signature that .NET serialization calls for
	''' types implementing ISerializable. Together with the Serializable attribute on the class, it
	''' allows instances to be rebuilt. It reads nothing from info itself, and the Friend fields
	''' above are not touched here.
	''' </summary>
	Public Sub New(info as SerializationInfo, context as StreamingContext)
		Call MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Names CustomerActivityViewList as the collection type for this object. Overriding it in a
	''' subclass changes the container type the base class is told about for every instance.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CustomerActivityViewList)
		End Get
	End Property

	
	''' <summary>
	''' Every data property below has this shape. The getter returns Getter with the property's own
	''' name as key, and the setter calls Setter with the same key, so the literal must match
	''' exactly: a misspelt key breaks only that one property. Option Strict Off lets Getter's
	''' result convert implicitly to Int64 here, so a stored value of the wrong type fails at run
	''' time rather than at compile time.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CustomerActivityId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CustomerActivityId
		Get
			' If Getter yields Nothing, VB's conversion produces 0 for this Int64 rather than
			' throwing. A stored value that cannot convert raises an exception at this return.
			Return Getter("CustomerActivityId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("CustomerActivityId", Value)
		End Set
	End Property
	
	''' <summary>
	''' OrganizationId and OrganizationUnitId are plain strings at indices 1 and 2 of
	''' PropertyDescriptors, directly after CustomerActivityId.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OrganizationId
		Get
			Return Getter("OrganizationId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OrganizationUnitId
		Get
			Return Getter("OrganizationUnitId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property
	
	''' <summary>
	''' The master ID is a String and the sub ID an Int32. The same string-plus-integer pairing
	''' recurs for the reference, employer, bill, representing and on-behalf customers further down.
	''' Each half is set separately, and the class does not keep a pair consistent.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MasterCustomerId
		Get
			Return Getter("MasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property SubCustomerId() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.SubCustomerId
		Get
			' An unset value read as Nothing converts to 0 here, so 0 cannot be told apart from
			' "no sub customer" through this property alone.
			Return Getter("SubCustomerId")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("SubCustomerId", Value)
		End Set
	End Property
	
	''' <summary>
	''' OrderNumber is a string and OrderLineNumber an Int32. They are independent keys, so setting
	''' one never clears or changes the other.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OrderNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OrderNumber
		Get
			Return Getter("OrderNumber")
		End Get
		Set(ByVal Value As String)
			Setter("OrderNumber", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OrderLineNumber() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OrderLineNumber
		Get
			Return Getter("OrderLineNumber")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("OrderLineNumber", Value)
		End Set
	End Property
	
	''' <summary>
	''' If Getter yields Nothing, the implicit conversion turns it into DateTime.MinValue. An unset
	''' date therefore reads as that value instead of failing, and callers that test for "no date"
	''' must compare against it.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ActivityDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityDate
		Get
			Return Getter("ActivityDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("ActivityDate", Value)
		End Set
	End Property
	
	''' <summary>
	''' ActivityText is a stored string and is distinct from the read-only Text property, which
	''' returns a separate ICustomerActivityText object.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ActivityText() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityText
		Get
			Return Getter("ActivityText")
		End Get
		Set(ByVal Value As String)
			Setter("ActivityText", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property AddressLabel() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AddressLabel
		Get
			Return Getter("AddressLabel")
		End Get
		Set(ByVal Value As String)
			Setter("AddressLabel", Value)
		End Set
	End Property
	
	''' <summary>
	''' DirectCast succeeds only when Getter's object implements ICode. Nothing passes through as
	''' Nothing, and any other type throws InvalidCastException. The setter hands whatever ICode it
	''' receives, including Nothing, to Setter under the same key.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CallTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CallTypeCode
		Get
			Return DirectCast(Getter("CallTypeCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CallTypeCode", Value)
		End Set
	End Property

	
	''' <summary>
	''' String companion of CallTypeCode. It is not part of the interface, has no Bindable attribute
	''' and is not in PropertyDescriptors. Reading calls Getter under the same key with True as a
	''' second argument. Writing looks the text up in the current CallTypeCode object's List, turns
	''' the match into a code object with ToCodeObject and assigns it through the CallTypeCode
	''' property. CallTypeCode must therefore already be non-Nothing before this setter runs.
	''' </summary>
	Public Property CallTypeCodeString() As String
		Get
			Return Getter("CallTypeCode", True)
		End Get
		Set(value As String)
			' The right-hand side is evaluated first from the code object currently held, and only
			' then does the assignment replace it. The old object's List therefore decides which
			' new object is stored.
			Me.CallTypeCode = Me.CallTypeCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' The call topic is a coded value at index 11 of PropertyDescriptors. Its companion string
	''' property follows the same lookup pattern as CallTypeCodeString.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CallTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CallTopicCode
		Get
			Return DirectCast(Getter("CallTopicCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CallTopicCode", Value)
		End Set
	End Property

	
	Public Property CallTopicCodeString() As String
		Get
			Return Getter("CallTopicCode", True)
		End Get
		Set(value As String)
			' The lookup runs through the existing CallTopicCode object. If that property is
			' Nothing, setting the string has no object to call List on.
			Me.CallTopicCode = Me.CallTopicCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' The subtopic sits at index 12 in PropertyDescriptors, right after CallTopicCode at 11, so
	''' topic and subtopic stay adjacent in the sorted descriptor order. This class does not check
	''' that the subcode belongs to the chosen topic.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CallTopicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CallTopicSubcode
		Get
			Return DirectCast(Getter("CallTopicSubcode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CallTopicSubcode", Value)
		End Set
	End Property

	
	Public Property CallTopicSubcodeString() As String
		Get
			Return Getter("CallTopicSubcode", True)
		End Get
		Set(value As String)
			' Looks the text up through the current subcode object, not through CallTopicCode.
			' Changing the topic does not by itself change which list this setter uses.
			Me.CallTopicSubcode = Me.CallTopicSubcode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' PersonContacted is a free string. The related customer object is read separately through the
	''' read-only PersonContactedCustomer, and the two are not synchronised here.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property PersonContacted() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.PersonContacted
		Get
			Return Getter("PersonContacted")
		End Get
		Set(ByVal Value As String)
			Setter("PersonContacted", Value)
		End Set
	End Property
	
	''' <summary>
	''' Stored Boolean at index 14. An unset value read as Nothing converts to False. ResolvedDate
	''' and Resolution are separate keys that this property neither sets nor clears.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ResolvedFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ResolvedFlag
		Get
			Return Getter("ResolvedFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("ResolvedFlag", Value)
		End Set
	End Property
	
	''' <summary>
	''' Reference customer key pair at indices 15 and 16. The resolved customer object is available
	''' through the read-only ReferenceCustomer property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ReferenceMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ReferenceMasterCustomer
		Get
			Return Getter("ReferenceMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("ReferenceMasterCustomer", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ReferenceSubCustomer() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ReferenceSubCustomer
		Get
			Return Getter("ReferenceSubCustomer")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("ReferenceSubCustomer", Value)
		End Set
	End Property
	
	''' <summary>
	''' FollowupDate and FollowupActionDate are separate DateTime keys at indices 17 and 18. No
	''' ordering between them is enforced in this class.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property FollowupDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FollowupDate
		Get
			Return Getter("FollowupDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("FollowupDate", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property FollowupActionDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FollowupActionDate
		Get
			Return Getter("FollowupActionDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("FollowupActionDate", Value)
		End Set
	End Property
	
	''' <summary>
	''' Numeric key of the parent activity. The parent object itself comes from
	''' ParentActivityRecord, and ParentActivityFlag is a separately stored Boolean, so this class
	''' does not keep the three in step.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ParentActivityId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ParentActivityId
		Get
			Return Getter("ParentActivityId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("ParentActivityId", Value)
		End Set
	End Property
	
	''' <summary>
	''' Comments is a plain string. It has nothing to do with the CommentImageIcon display field,
	''' which is served from a Friend field.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Comments
		Get
			Return Getter("Comments")
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property
	
	''' <summary>
	''' MarketCode and ListCode are stored as strings. The matching marketing records are read
	''' through MarketCodeInfo and ListCodeInfo, which are separate read-only properties.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property MarketCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MarketCode
		Get
			Return Getter("MarketCode")
		End Get
		Set(ByVal Value As String)
			Setter("MarketCode", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ListCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ListCode
		Get
			Return Getter("ListCode")
		End Get
		Set(ByVal Value As String)
			Setter("ListCode", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ProspectId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ProspectId
		Get
			Return Getter("ProspectId")
		End Get
		Set(ByVal Value As String)
			Setter("ProspectId", Value)
		End Set
	End Property
	
	''' <summary>
	''' Stored Boolean at index 24. Like the other flags, a Nothing value reads as False.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property DetailDisplayFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.DetailDisplayFlag
		Get
			Return Getter("DetailDisplayFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("DetailDisplayFlag", Value)
		End Set
	End Property
	
	''' <summary>
	''' The audit values AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only,
	''' so the class offers no way to assign them. They are still listed at indices 25 to 29 of
	''' PropertyDescriptors, which affects descriptor order, not writability.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property
	
	''' <summary>
	''' ConcurrencyId is an Int64 exposed read-only. A Nothing value converts to 0.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ConcurrencyId
		Get
			Return Getter("ConcurrencyId")
		End Get
	End Property
	
	''' <summary>
	''' Employer key pair at indices 30 and 31. The employer record is read separately through the
	''' read-only Employer property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property EmployerMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmployerMasterCustomer
		Get
			Return Getter("EmployerMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("EmployerMasterCustomer", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property EmployerSubCustomer() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmployerSubCustomer
		Get
			Return Getter("EmployerSubCustomer")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("EmployerSubCustomer", Value)
		End Set
	End Property
	
	''' <summary>
	''' Billing customer key pair at indices 32 and 33. It is independent of MasterCustomerId and
	''' SubCustomerId, so setting one pair leaves the other unchanged.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property BillMasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.BillMasterCustomerId
		Get
			Return Getter("BillMasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter("BillMasterCustomerId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property BillSubCustomerId() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.BillSubCustomerId
		Get
			Return Getter("BillSubCustomerId")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("BillSubCustomerId", Value)
		End Set
	End Property
	
	''' <summary>
	''' Read-only related object cast with DirectCast to ICustomerActivityText. It is not named in
	''' PropertyDescriptors, so if the descriptor set includes it, it sorts after all listed names.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property Text() As CALNENIX.API.CustomerInfo.ICustomerActivityText Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Text
		Get
			Return DirectCast(Getter("Text"), CALNENIX.API.CustomerInfo.ICustomerActivityText)
		End Get
	End Property

	''' <summary>
	''' CustomerClassCode at index 34 and CustomerStatusCode at index 35 are coded values, each
	''' paired with a String companion property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CustomerClassCode
		Get
			Return DirectCast(Getter("CustomerClassCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CustomerClassCode", Value)
		End Set
	End Property

	
	Public Property CustomerClassCodeString() As String
		Get
			Return Getter("CustomerClassCode", True)
		End Get
		Set(value As String)
			' Like the other companion setters, this requires an existing CustomerClassCode object
			' whose List can resolve the given text.
			Me.CustomerClassCode = Me.CustomerClassCode.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CustomerStatusCode
		Get
			Return DirectCast(Getter("CustomerStatusCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CustomerStatusCode", Value)
		End Set
	End Property

	
	Public Property CustomerStatusCodeString() As String
		Get
			Return Getter("CustomerStatusCode", True)
		End Get
		Set(value As String)
			Me.CustomerStatusCode = Me.CustomerStatusCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' ParentProduct and ProductCode are plain strings at indices 36 and 37, while the neighbouring
	''' RateStructure and RateCode at 38 and 39 are ICode values with String companions.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ParentProduct() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ParentProduct
		Get
			Return Getter("ParentProduct")
		End Get
		Set(ByVal Value As String)
			Setter("ParentProduct", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ProductCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ProductCode
		Get
			Return Getter("ProductCode")
		End Get
		Set(ByVal Value As String)
			Setter("ProductCode", Value)
		End Set
	End Property
	
	''' <summary>
	''' RateStructure and RateCode are stored under separate keys. Changing the structure does not
	''' reset or revalidate the rate code here.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.RateStructure
		Get
			Return DirectCast(Getter("RateStructure"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("RateStructure", Value)
		End Set
	End Property

	
	Public Property RateStructureString() As String
		Get
			Return Getter("RateStructure", True)
		End Get
		Set(value As String)
			Me.RateStructure = Me.RateStructure.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.RateCode
		Get
			Return DirectCast(Getter("RateCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("RateCode", Value)
		End Set
	End Property

	
	Public Property RateCodeString() As String
		Get
			Return Getter("RateCode", True)
		End Get
		Set(value As String)
			Me.RateCode = Me.RateCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' BaseTotalAmount is a Decimal at index 40. With Option Strict Off, Getter's result converts
	''' implicitly, and a Nothing value becomes 0D.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property BaseTotalAmount() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.BaseTotalAmount
		Get
			Return Getter("BaseTotalAmount")
		End Get
		Set(ByVal Value As Decimal)
			Setter("BaseTotalAmount", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property PrivateContactFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.PrivateContactFlag
		Get
			Return Getter("PrivateContactFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("PrivateContactFlag", Value)
		End Set
	End Property
	
	''' <summary>
	''' OrderQuantity is an Int64 stored independently of OrderNumber and OrderLineNumber.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OrderQuantity() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OrderQuantity
		Get
			Return Getter("OrderQuantity")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("OrderQuantity", Value)
		End Set
	End Property
	
	''' <summary>
	''' LetterId is a stored string. The letter record itself is read through the read-only
	''' LetterInfo property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property LetterId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.LetterId
		Get
			Return Getter("LetterId")
		End Get
		Set(ByVal Value As String)
			Setter("LetterId", Value)
		End Set
	End Property
	
	''' <summary>
	''' Read-only customer record cast to ICustomer. It is not listed in PropertyDescriptors and has
	''' no setter. It is changed only through the master and sub ID keys, if the base class resolves
	''' it from them.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Customer
		Get
			Return DirectCast(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property
	
	''' <summary>
	''' KeyCode is a string at index 44. KeyCodeInfo returns the related mailing record separately.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property KeyCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.KeyCode
		Get
			Return Getter("KeyCode")
		End Get
		Set(ByVal Value As String)
			Setter("KeyCode", Value)
		End Set
	End Property
	
	''' <summary>
	''' ActivityCode and ActivitySubcode are coded values at indices 45 and 46. This class does not
	''' check that the subcode fits the chosen code.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityCode
		Get
			Return DirectCast(Getter("ActivityCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("ActivityCode", Value)
		End Set
	End Property

	
	Public Property ActivityCodeString() As String
		Get
			Return Getter("ActivityCode", True)
		End Get
		Set(value As String)
			' Resolves the text through the current ActivityCode's List, so ActivityCode must be
			' set before this string can be assigned.
			Me.ActivityCode = Me.ActivityCode.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ActivitySubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivitySubcode
		Get
			Return DirectCast(Getter("ActivitySubcode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("ActivitySubcode", Value)
		End Set
	End Property

	
	Public Property ActivitySubcodeString() As String
		Get
			Return Getter("ActivitySubcode", True)
		End Get
		Set(value As String)
			Me.ActivitySubcode = Me.ActivitySubcode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' CommitteeMemberId is an Int64 at index 47. The position code and subcode follow at 48 and
	''' 49, both ICode with String companions.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CommitteeMemberId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommitteeMemberId
		Get
			Return Getter("CommitteeMemberId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("CommitteeMemberId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CommitteePositionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommitteePositionCode
		Get
			Return DirectCast(Getter("CommitteePositionCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CommitteePositionCode", Value)
		End Set
	End Property

	
	Public Property CommitteePositionCodeString() As String
		Get
			Return Getter("CommitteePositionCode", True)
		End Get
		Set(value As String)
			Me.CommitteePositionCode = Me.CommitteePositionCode.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CommitteePositionSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommitteePositionSubCode
		Get
			Return DirectCast(Getter("CommitteePositionSubCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CommitteePositionSubCode", Value)
		End Set
	End Property

	
	Public Property CommitteePositionSubCodeString() As String
		Get
			Return Getter("CommitteePositionSubCode", True)
		End Get
		Set(value As String)
			Me.CommitteePositionSubCode = Me.CommitteePositionSubCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Term begin and end dates are separate keys at indices 50 and 51. No ordering between them is
	''' enforced in this class.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CommitteeTermBeginDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommitteeTermBeginDate
		Get
			Return Getter("CommitteeTermBeginDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("CommitteeTermBeginDate", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property CommitteeTermEndDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommitteeTermEndDate
		Get
			Return Getter("CommitteeTermEndDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("CommitteeTermEndDate", Value)
		End Set
	End Property
	
	''' <summary>
	''' Representing customer key pair at indices 52 and 53, kept apart from the reference, employer
	''' and on-behalf pairs.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property RepresentingMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.RepresentingMasterCustomer
		Get
			Return Getter("RepresentingMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("RepresentingMasterCustomer", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property RepresentingSubCustomer() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.RepresentingSubCustomer
		Get
			Return Getter("RepresentingSubCustomer")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("RepresentingSubCustomer", Value)
		End Set
	End Property
	
	''' <summary>
	''' Read-only list of related activity views typed as ICustomerActivityViewList. It is not
	''' listed in PropertyDescriptors.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property FollowUpActivityViews() As CALNENIX.API.CustomerInfo.ICustomerActivityViewList Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FollowUpActivityViews
		Get
			Return DirectCast(Getter("FollowUpActivityViews"), CALNENIX.API.CustomerInfo.ICustomerActivityViewList)
		End Get
	End Property
	
	''' <summary>
	''' ResolvedDate at index 54 is stored apart from ResolvedFlag at 14 and Resolution at 71.
	''' Setting one does not update the others.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ResolvedDate() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ResolvedDate
		Get
			Return Getter("ResolvedDate")
		End Get
		Set(ByVal Value As System.DateTime)
			Setter("ResolvedDate", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ReferenceCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ReferenceCustomer
		Get
			Return DirectCast(Getter("ReferenceCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property Employer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Employer
		Get
			Return DirectCast(Getter("Employer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property
	
	''' <summary>
	''' StaffUserId is an ICode, not a plain ID string, and has its own String companion. The staff
	''' user record comes separately through StaffUserInfo.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property StaffUserId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.StaffUserId
		Get
			Return DirectCast(Getter("StaffUserId"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("StaffUserId", Value)
		End Set
	End Property

	
	Public Property StaffUserIdString() As String
		Get
			Return Getter("StaffUserId", True)
		End Get
		Set(value As String)
			' The lookup runs through the current StaffUserId code object, so it must be
			' non-Nothing before a staff string is assigned.
			Me.StaffUserId = Me.StaffUserId.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Subsystem is a coded value at index 56. Its companion uses the same List lookup as the other
	''' String properties.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Subsystem
		Get
			Return DirectCast(Getter("Subsystem"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Subsystem", Value)
		End Set
	End Property

	
	Public Property SubsystemString() As String
		Get
			Return Getter("Subsystem", True)
		End Get
		Set(value As String)
			Me.Subsystem = Me.Subsystem.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Read-only parent activity record typed as ICustomerActivity, distinct from the
	''' ParentActivityId key and from ActivityInfo.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ParentActivityRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ParentActivityRecord
		Get
			Return DirectCast(Getter("ParentActivityRecord"), CALNENIX.API.CustomerInfo.ICustomerActivity)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.LetterInfo
		Get
			Return DirectCast(Getter("LetterInfo"), CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property CustomerActivityOutlookMsgInfo() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CustomerActivityOutlookMsgInfo
		Get
			Return DirectCast(Getter("CustomerActivityOutlookMsgInfo"), CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
		End Get
	End Property
	
	''' <summary>
	''' ActivityMessageId is read-only, yet it is listed at index 57 of PropertyDescriptors. Being
	''' listed fixes its position in the order, nothing more.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ActivityMessageId() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityMessageId
		Get
			Return Getter("ActivityMessageId")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property StaffUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.StaffUserInfo
		Get
			Return DirectCast(Getter("StaffUserInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
		End Get
	End Property
	
	''' <summary>
	''' PlanId is a string at index 58. It is separate from FundRaisingProspectMovesPlanId, which is
	''' an Int64 key further down.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property PlanId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.PlanId
		Get
			Return Getter("PlanId")
		End Get
		Set(ByVal Value As String)
			Setter("PlanId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property AbstractSubmissionId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AbstractSubmissionId
		Get
			Return Getter("AbstractSubmissionId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("AbstractSubmissionId", Value)
		End Set
	End Property
	
	''' <summary>
	''' AuthorRoleCode is a coded value at index 60 with a String companion. AbstractSubmissionId,
	''' just above it, is a plain Int64 at index 59.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property AuthorRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AuthorRoleCode
		Get
			Return DirectCast(Getter("AuthorRoleCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("AuthorRoleCode", Value)
		End Set
	End Property

	
	Public Property AuthorRoleCodeString() As String
		Get
			Return Getter("AuthorRoleCode", True)
		End Get
		Set(value As String)
			Me.AuthorRoleCode = Me.AuthorRoleCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Read-only string key at index 61. The related sent-message record is read separately through
	''' NotificationSentMessage.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property NTSSentMessageUniqueID() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.NTSSentMessageUniqueID
		Get
			Return Getter("NTSSentMessageUniqueID")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.NotificationSentMessage
		Get
			Return DirectCast(Getter("NotificationSentMessage"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
		End Get
	End Property
	
	''' <summary>
	''' MarketCodeInfo, ListCodeInfo and KeyCodeInfo are read-only related marketing records. None
	''' of them is listed in PropertyDescriptors.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MarketCodeInfo
		Get
			Return DirectCast(Getter("MarketCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ListCodeInfo
		Get
			Return DirectCast(Getter("ListCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingListMaster)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.KeyCodeInfo
		Get
			Return DirectCast(Getter("KeyCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMailMaster)
		End Get
	End Property
	
	''' <summary>
	''' OutlookActivityId and OutlookConversationId are settable strings at indices 62 and 63. The
	''' stored message object comes through CustomerActivityOutlookMsgInfo.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OutlookActivityId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OutlookActivityId
		Get
			Return Getter("OutlookActivityId")
		End Get
		Set(ByVal Value As String)
			Setter("OutlookActivityId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OutlookConversationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OutlookConversationId
		Get
			Return Getter("OutlookConversationId")
		End Get
		Set(ByVal Value As String)
			Setter("OutlookConversationId", Value)
		End Set
	End Property
	
	''' <summary>
	''' The plan ID at index 64 and the task name at 65 are set independently. ProspectMovesPlanInfo
	''' exposes the related plan record read-only.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property FundRaisingProspectMovesPlanId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FundRaisingProspectMovesPlanId
		Get
			Return Getter("FundRaisingProspectMovesPlanId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("FundRaisingProspectMovesPlanId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property FundRaisingProspectMovesPlanTaskName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FundRaisingProspectMovesPlanTaskName
		Get
			Return Getter("FundRaisingProspectMovesPlanTaskName")
		End Get
		Set(ByVal Value As String)
			Setter("FundRaisingProspectMovesPlanTaskName", Value)
		End Set
	End Property
	
	''' <summary>
	''' Campaign, Fund and Appeal are coded values at indices 66 to 68, each with a String
	''' companion. This class does not enforce that they belong together.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Campaign() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Campaign
		Get
			Return DirectCast(Getter("Campaign"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Campaign", Value)
		End Set
	End Property

	
	Public Property CampaignString() As String
		Get
			Return Getter("Campaign", True)
		End Get
		Set(value As String)
			Me.Campaign = Me.Campaign.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Fund() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Fund
		Get
			Return DirectCast(Getter("Fund"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Fund", Value)
		End Set
	End Property

	
	Public Property FundString() As String
		Get
			Return Getter("Fund", True)
		End Get
		Set(value As String)
			' Requires an existing Fund code object, whose List resolves the given text.
			Me.Fund = Me.Fund.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Appeal() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Appeal
		Get
			Return DirectCast(Getter("Appeal"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Appeal", Value)
		End Set
	End Property

	
	Public Property AppealString() As String
		Get
			Return Getter("Appeal", True)
		End Get
		Set(value As String)
			Me.Appeal = Me.Appeal.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Int64 key at index 69, followed by AppealActivityCode at 70. The related record is read
	''' through the read-only AppealActivity property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property FundRaisingAppealActivityId() As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.FundRaisingAppealActivityId
		Get
			Return Getter("FundRaisingAppealActivityId")
		End Get
		Set(ByVal Value As System.Int64)
			Setter("FundRaisingAppealActivityId", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property AppealActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AppealActivityCode
		Get
			Return DirectCast(Getter("AppealActivityCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("AppealActivityCode", Value)
		End Set
	End Property

	
	Public Property AppealActivityCodeString() As String
		Get
			Return Getter("AppealActivityCode", True)
		End Get
		Set(value As String)
			Me.AppealActivityCode = Me.AppealActivityCode.List(value).ToCodeObject
		End Set
	End Property

	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property AppealActivity() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AppealActivity
		Get
			Return DirectCast(Getter("AppealActivity"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ProspectMovesPlanInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ProspectMovesPlanInfo
		Get
			Return DirectCast(Getter("ProspectMovesPlanInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
		End Get
	End Property
	
	''' <summary>
	''' Read-only product collection. ReferenceProductsCount does not count it; that property
	''' returns a Friend field instead.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ReferenceProducts() As CALNENIX.API.CustomerInfo.ICustomerActivityProducts Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ReferenceProducts
		Get
			Return DirectCast(Getter("ReferenceProducts"), CALNENIX.API.CustomerInfo.ICustomerActivityProducts)
		End Get
	End Property
	
	''' <summary>
	''' Resolution is a settable string at index 71, independent of ResolvedFlag and ResolvedDate.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property Resolution() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Resolution
		Get
			Return Getter("Resolution")
		End Get
		Set(ByVal Value As String)
			Setter("Resolution", Value)
		End Set
	End Property
	
	''' <summary>
	''' On-behalf customer key pair at indices 72 and 73. OnBehalfCustomer exposes the resolved
	''' record read-only.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OnBehalfMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OnBehalfMasterCustomer
		Get
			Return Getter("OnBehalfMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Setter("OnBehalfMasterCustomer", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property OnBehalfSubCustomer() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OnBehalfSubCustomer
		Get
			Return Getter("OnBehalfSubCustomer")
		End Get
		Set(ByVal Value As System.Int32)
			Setter("OnBehalfSubCustomer", Value)
		End Set
	End Property
	
	''' <summary>
	''' Returns the Friend field, not a count of MoreSubjects, so the two can differ if the field is
	''' not kept up to date. This property has no Bindable attribute and is not in
	''' PropertyDescriptors.
	''' </summary>
	Public Overridable ReadOnly Property MoreSubjectsCount() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MoreSubjectsCount
		Get
			Return _MoreSubjectsCount
		End Get
	End Property
	
	''' <summary>
	''' Served from a field that starts at 0. No document or attachment collection is counted here.
	''' </summary>
	Public Overridable ReadOnly Property AttachmentsCount() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AttachmentsCount
		Get
			Return _AttachmentsCount
		End Get
	End Property
	
	''' <summary>
	''' Same pattern as the other counts: the value comes from a Friend field rather than from
	''' ReferenceProducts.
	''' </summary>
	Public Overridable ReadOnly Property ReferenceProductsCount() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ReferenceProductsCount
		Get
			Return _ReferenceProductsCount
		End Get
	End Property
	
	''' <summary>
	''' Read-only subject collection typed as ICustomerActivitySubjects, reached through Getter.
	''' Unlike MoreSubjectsCount, it is Bindable.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property MoreSubjects() As CALNENIX.API.CustomerInfo.ICustomerActivitySubjects Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MoreSubjects
		Get
			Return DirectCast(Getter("MoreSubjects"), CALNENIX.API.CustomerInfo.ICustomerActivitySubjects)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property OnBehalfCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OnBehalfCustomer
		Get
			Return DirectCast(Getter("OnBehalfCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property
	
	''' <summary>
	''' ActivityDocs and Communications are read-only related collections. Neither is listed in
	''' PropertyDescriptors.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ActivityDocs() As CALNENIX.API.CustomerInfo.ICustomerActivityDocuments Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityDocs
		Get
			Return DirectCast(Getter("ActivityDocs"), CALNENIX.API.CustomerInfo.ICustomerActivityDocuments)
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property Communications() As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.Communications
		Get
			Return DirectCast(Getter("Communications"), CALNENIX.API.CustomerInfo.ICustomerCommunications)
		End Get
	End Property
	
	''' <summary>
	''' LastFirstName, LabelName and SearchName are settable strings at indices 74 to 76.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.LastFirstName
		Get
			Return Getter("LastFirstName")
		End Get
		Set(ByVal Value As String)
			Setter("LastFirstName", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property LabelName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.LabelName
		Get
			Return Getter("LabelName")
		End Get
		Set(ByVal Value As String)
			Setter("LabelName", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property SearchName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.SearchName
		Get
			Return Getter("SearchName")
		End Get
		Set(ByVal Value As String)
			Setter("SearchName", Value)
		End Set
	End Property
	
	''' <summary>
	''' ChildCount is read through Getter, unlike the three field-backed counts above. It is
	''' read-only and listed at index 77.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ChildCount() As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ChildCount
		Get
			Return Getter("ChildCount")
		End Get
	End Property
	
	''' <summary>
	''' EmailHeader and EmailFileName are read-only strings at indices 78 and 79.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property EmailHeader() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmailHeader
		Get
			Return Getter("EmailHeader")
		End Get
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property EmailFileName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmailFileName
		Get
			Return Getter("EmailFileName")
		End Get
	End Property
	
	''' <summary>
	''' ParentActivityFlag, ContactTrackingFlag and AnonymousFlag are settable Booleans at indices
	''' 80 to 82. A Nothing value reads as False.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ParentActivityFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ParentActivityFlag
		Get
			Return Getter("ParentActivityFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("ParentActivityFlag", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property ContactTrackingFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ContactTrackingFlag
		Get
			Return Getter("ContactTrackingFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("ContactTrackingFlag", Value)
		End Set
	End Property
	
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property AnonymousFlag() As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AnonymousFlag
		Get
			Return Getter("AnonymousFlag")
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("AnonymousFlag", Value)
		End Set
	End Property
	
	''' <summary>
	''' Like the other text, tooltip and icon properties below, this returns a Friend field. The
	''' parentheses only group the expression, so the value is String.Empty until assembly code sets
	''' it.
	''' </summary>
	Public Overridable ReadOnly Property ResolvedText() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ResolvedText
		Get
			Return (_ResolvedText)
		End Get
	End Property
	
	Public Overridable ReadOnly Property EmailToolTip() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmailToolTip
		Get
			Return (_EmailToolTip)
		End Get
	End Property
	
	Public Overridable ReadOnly Property AttachmentToolTip() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AttachmentToolTip
		Get
			Return (_AttachmentToolTip)
		End Get
	End Property
	
	Public Overridable ReadOnly Property ResolveToolTip() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ResolveToolTip
		Get
			Return (_ResolveToolTip)
		End Get
	End Property
	
	Public Overridable ReadOnly Property TopicSubject() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.TopicSubject
		Get
			Return (_TopicSubject)
		End Get
	End Property
	
	''' <summary>
	''' The icon properties return whatever string other code stored. This class neither builds nor
	''' checks these values.
	''' </summary>
	Public Overridable ReadOnly Property EmailImageIcon() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.EmailImageIcon
		Get
			Return (_EmailImageIcon)
		End Get
	End Property
	
	Public Overridable ReadOnly Property ResolutionImageIcon() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ResolutionImageIcon
		Get
			Return (_ResolutionImageIcon)
		End Get
	End Property
	
	Public Overridable ReadOnly Property CommentImageIcon() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.CommentImageIcon
		Get
			Return (_CommentImageIcon)
		End Get
	End Property
	
	Public Overridable ReadOnly Property AttachmentImageIcon() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.AttachmentImageIcon
		Get
			Return (_AttachmentImageIcon)
		End Get
	End Property
	
	Public Overridable ReadOnly Property OverdueText() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.OverdueText
		Get
			Return (_OverdueText)
		End Get
	End Property
	
	''' <summary>
	''' Read-only activity record typed as ICustomerActivity. It is separate from
	''' ParentActivityRecord, which is keyed on ParentActivityId.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property ActivityInfo() As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.ActivityInfo
		Get
			Return DirectCast(Getter("ActivityInfo"), CALNENIX.API.CustomerInfo.ICustomerActivity)
		End Get
	End Property
	
	''' <summary>
	''' Settable string and the last entry in PropertyDescriptors, at index 83.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable Property MKT800EmailMessageCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.MKT800EmailMessageCode
		Get
			Return Getter("MKT800EmailMessageCode")
		End Get
		Set(ByVal Value As String)
			Setter("MKT800EmailMessageCode", Value)
		End Set
	End Property
	
	''' <summary>
	''' Read-only customer record for the person contacted, kept separate from the free-text
	''' PersonContacted property.
	''' </summary>
	<Global.System.ComponentModel.Bindable(True)> _
	Public Overridable ReadOnly Property PersonContactedCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivityView.PersonContactedCustomer
		Get
			Return DirectCast(Getter("PersonContactedCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	''' <summary>
	''' Builds the descriptor set for data binding. It asks for the properties of the API type
	''' mapped from ICustomerActivityView, filtered by a Bindable(True) attribute, and then reorders
	''' them by a fixed name list. It is Shared, so no instance or row is needed.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim attrs As System.Attribute()
		Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
		' VB array bounds are inclusive, so an upper bound of 83 gives 84 slots, indices 0 to 83,
		' and all of them are filled below. Adding a name means raising this bound first; writing
		' index 84 without that throws IndexOutOfRangeException.
		Dim propertyNames(83) As String
		' One-element array (upper bound 0) that holds the single filter attribute assigned just
		' before the lookup.
		attrs = New System.Attribute(0) {}
		' The order of these entries is the order of the result. Sort places the named descriptors
		' first, in array order, ahead of any descriptors that are not named. For example,
		' CustomerActivityId at 0 becomes the first descriptor, and if every name is present,
		' MKT800EmailMessageCode at 83 becomes the 84th.
		propertyNames(0) = "CustomerActivityId"
		propertyNames(1) = "OrganizationId"
		propertyNames(2) = "OrganizationUnitId"
		propertyNames(3) = "MasterCustomerId"
		propertyNames(4) = "SubCustomerId"
		propertyNames(5) = "OrderNumber"
		propertyNames(6) = "OrderLineNumber"
		propertyNames(7) = "ActivityDate"
		propertyNames(8) = "ActivityText"
		propertyNames(9) = "AddressLabel"
		' Only the ICode properties are named here, never their String companions, which carry no
		' Bindable attribute.
		propertyNames(10) = "CallTypeCode"
		propertyNames(11) = "CallTopicCode"
		propertyNames(12) = "CallTopicSubcode"
		propertyNames(13) = "PersonContacted"
		propertyNames(14) = "ResolvedFlag"
		propertyNames(15) = "ReferenceMasterCustomer"
		propertyNames(16) = "ReferenceSubCustomer"
		propertyNames(17) = "FollowupDate"
		propertyNames(18) = "FollowupActionDate"
		propertyNames(19) = "ParentActivityId"
		propertyNames(20) = "Comments"
		propertyNames(21) = "MarketCode"
		propertyNames(22) = "ListCode"
		propertyNames(23) = "ProspectId"
		propertyNames(24) = "DetailDisplayFlag"
		' Read-only audit properties are listed as well. Inclusion here affects ordering only, not
		' whether a descriptor can be written.
		propertyNames(25) = "AddedBy"
		propertyNames(26) = "AddedOn"
		propertyNames(27) = "ChangedBy"
		propertyNames(28) = "ChangedOn"
		propertyNames(29) = "ConcurrencyId"
		propertyNames(30) = "EmployerMasterCustomer"
		propertyNames(31) = "EmployerSubCustomer"
		propertyNames(32) = "BillMasterCustomerId"
		propertyNames(33) = "BillSubCustomerId"
		propertyNames(34) = "CustomerClassCode"
		propertyNames(35) = "CustomerStatusCode"
		propertyNames(36) = "ParentProduct"
		propertyNames(37) = "ProductCode"
		propertyNames(38) = "RateStructure"
		propertyNames(39) = "RateCode"
		propertyNames(40) = "BaseTotalAmount"
		propertyNames(41) = "PrivateContactFlag"
		propertyNames(42) = "OrderQuantity"
		propertyNames(43) = "LetterId"
		propertyNames(44) = "KeyCode"
		propertyNames(45) = "ActivityCode"
		propertyNames(46) = "ActivitySubcode"
		propertyNames(47) = "CommitteeMemberId"
		propertyNames(48) = "CommitteePositionCode"
		propertyNames(49) = "CommitteePositionSubCode"
		propertyNames(50) = "CommitteeTermBeginDate"
		propertyNames(51) = "CommitteeTermEndDate"
		propertyNames(52) = "RepresentingMasterCustomer"
		propertyNames(53) = "RepresentingSubCustomer"
		propertyNames(54) = "ResolvedDate"
		propertyNames(55) = "StaffUserId"
		propertyNames(56) = "Subsystem"
		' Related-object properties such as Customer, Text, MoreSubjects and ActivityInfo are not
		' listed. Any of them in the returned set therefore comes after all 84 named entries.
		propertyNames(57) = "ActivityMessageId"
		propertyNames(58) = "PlanId"
		propertyNames(59) = "AbstractSubmissionId"
		propertyNames(60) = "AuthorRoleCode"
		propertyNames(61) = "NTSSentMessageUniqueID"
		propertyNames(62) = "OutlookActivityId"
		propertyNames(63) = "OutlookConversationId"
		propertyNames(64) = "FundRaisingProspectMovesPlanId"
		propertyNames(65) = "FundRaisingProspectMovesPlanTaskName"
		propertyNames(66) = "Campaign"
		propertyNames(67) = "Fund"
		propertyNames(68) = "Appeal"
		propertyNames(69) = "FundRaisingAppealActivityId"
		propertyNames(70) = "AppealActivityCode"
		propertyNames(71) = "Resolution"
		propertyNames(72) = "OnBehalfMasterCustomer"
		propertyNames(73) = "OnBehalfSubCustomer"
		propertyNames(74) = "LastFirstName"
		propertyNames(75) = "LabelName"
		propertyNames(76) = "SearchName"
		propertyNames(77) = "ChildCount"
		propertyNames(78) = "EmailHeader"
		propertyNames(79) = "EmailFileName"
		propertyNames(80) = "ParentActivityFlag"
		propertyNames(81) = "ContactTrackingFlag"
		propertyNames(82) = "AnonymousFlag"
		' Last slot. Its index must stay equal to the upper bound declared for the array.
		propertyNames(83) = "MKT800EmailMessageCode"
		' Used as the attribute filter for GetProperties. The companion String properties and the
		' field-backed count, text, tooltip and icon properties carry no Bindable attribute in
		' this class.
		attrs(0) = New System.ComponentModel.BindableAttribute(True)
		' The type is looked up from the interface through [Global].App instead of using
		' GetType(CustomerActivityView), so the class that mapping returns supplies the
		' descriptors.
		descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivityView)), attrs)
		' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
		' descriptors first, in array order, and the rest in the collection's default order. The
		' unsorted collection from GetProperties is discarded.
		Return descriptors.Sort(propertyNames)
	End Function
	
End Class
End Namespace
