' Defines a serializable business object for one customer activity record, implementing
' ICustomerActivity on top of BusinessObject. Nearly every property keeps its value in the base
' class through Getter and Setter, keyed by the property's own name, so the key string rather than
' a private field links a property to its data. Code-typed values come in pairs: a typed ICode
' property, and a string property that reads the same key in string form. When the string property
' is set, it looks the text up in the current code's List and writes the result back through the
' typed property. A few values live in Friend fields instead of the keyed store, every action
' method throws unless a subclass overrides it, and the shared PropertyDescriptors function
' returns the bindable properties in a fixed order.
#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports "

Imports System.Collections.Generic
Imports System.Reflection

Imports CALNENIX.API.Core

#End Region

Namespace CustomerInfo


	''' <summary>
	''' Serializable lets runtime serializers write the object, and the Description attribute
	''' supplies the display text that component-model consumers, such as designers or property
	''' grids, read for this type.
	''' </summary>
	<Serializable(),  _
	System.ComponentModel.Description("Customer Activity")>  _
	Public Class CustomerActivity
		Inherits BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomerActivity

		''' <summary>
		''' Backs StaffUserIdActiveList and lives outside the keyed store, so assigning it does not
		''' go through Setter; as a reference field it is Nothing until something assigns it.
		''' </summary>
		Friend _StaffUserIdActiveList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Backing fields for the read-only ActivityCodeList and SubsystemList; nothing in this
		''' class assigns them, and being Friend they can only be filled from code in the same
		''' assembly, so both properties return Nothing until that happens.
		''' </summary>
		Friend _ActivityCodeList As CALNENIX.API.Core.ICodeList
		Friend _SubsystemList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Initialized to String.Empty so CallTopicSubCodeDescription returns an empty string
		''' rather than Nothing when no description has been filled in.
		''' </summary>
		Friend _CallTopicSubCodeDescription As String = String.Empty
		''' <summary>
		''' Counters behind the read-only count properties; as Int32 fields they start at zero and
		''' are not computed from any collection property in this class, so they change only when
		''' assembly code writes them.
		''' </summary>
		Friend _MoreSubjectsCount As Int32
		Friend _AttachmentsCount As Int32
		Friend _ReferenceProductsCount As Int32
		''' <summary>
		''' Exposed read-only through CustomerHeaderHelper; it stays Nothing until other code in the
		''' assembly assigns it.
		''' </summary>
		Friend _CustomerHeaderHelper As CALNENIX.API.Core.ICustomerHeaderHelper
		''' <summary>
		''' Plain flag outside the keyed store; the IsActivityDocumentDeleteRequired property reads
		''' and writes this field directly, so changes never pass through Setter.
		''' </summary>
		Friend _IsActivityDocumentDeleteRequired As Boolean
		''' <summary>
		''' These three text fields, together with the two below, start as String.Empty, so
		''' LastFirstName, AppealActivityDescription and OrderNoLineNo return an empty string until
		''' assembly code assigns another value.
		''' </summary>
		Friend _LastFirstName As String = String.Empty
		Friend _AppealActivityDescription As String = String.Empty
		Friend _OrderNoLineNo As String = String.Empty

		#Region " Constructors "

		''' <summary>
		''' Used when no container, row or schema is known yet; all initial state is left to the
		''' base class.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Attaches the object to a collection without data by passing Nothing as the row to the
		''' same two-argument base constructor that the next overload calls with a real row.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Hands an existing DataRow and its owning collection to the base class unchanged; this
		''' class adds no setup of its own.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with no container and no row.
		''' </summary>
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor with the standard SerializationInfo and StreamingContext
		''' signature; it forwards both to the base class, so restoring state stays in
		''' BusinessObject.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Overrides the base property, so code holding only a BusinessObject reference can learn
		''' that CustomerActivities is the matching collection type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Global.System.Type
			Get
				' Assigning to the property name sets the return value in VB, the same as a Return
				' statement.
				ContainerType = GetType(CustomerActivities)
			End Get
		End Property


		#End Region


		#Region " Properties "



		''' <summary>
		''' Every stored property follows this shape: the getter passes the property name as the key
		''' to Getter and converts the result with CType, and the setter hands Value to Setter under
		''' the same key. Renaming the key in only one accessor would split reads from writes.
		''' </summary>
		Public Overridable Property CustomerActivityId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerActivityId
			Get
				' For a value type such as Int64, CType of a Nothing result yields the type's
				' default, so an unset id reads as 0 rather than throwing.
				Return CType(Getter("CustomerActivityId"), Int64)
			End Get
			Set
				Setter("CustomerActivityId", Value)
			End Set
		End Property


		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrganizationId
			Get
				' For String, CType leaves a Nothing result as Nothing, so callers may get Nothing
				' rather than an empty string for an unset organization.
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set
				Setter("OrganizationId", Value)
			End Set
		End Property


		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set
				Setter("OrganizationUnitId", Value)
			End Set
		End Property


		''' <summary>
		''' Kept under its own key, separate from SubCustomerId and from the Customer object
		''' property; nothing here checks that these are set together or agree.
		''' </summary>
		Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set
				Setter("MasterCustomerId", Value)
			End Set
		End Property


		Public Overridable Property SubCustomerId() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Int32)
			End Get
			Set
				Setter("SubCustomerId", Value)
			End Set
		End Property


		''' <summary>
		''' OrderNumber and OrderLineNumber are separate keys; the combined OrderNoLineNo text is a
		''' Friend field, so it is not recomputed here when either one changes.
		''' </summary>
		Public Overridable Property OrderNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrderNumber
			Get
				Return CType(Getter("OrderNumber"), String)
			End Get
			Set
				Setter("OrderNumber", Value)
			End Set
		End Property


		Public Overridable Property OrderLineNumber() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrderLineNumber
			Get
				Return CType(Getter("OrderLineNumber"), Int32)
			End Get
			Set
				Setter("OrderLineNumber", Value)
			End Set
		End Property


		''' <summary>
		''' Date is a value type, so an unset value converted by CType comes back as the Date
		''' default rather than Nothing; through this property a caller cannot tell an unset date
		''' from that default.
		''' </summary>
		Public Overridable Property ActivityDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityDate
			Get
				Return CType(Getter("ActivityDate"), Date)
			End Get
			Set
				Setter("ActivityDate", Value)
			End Set
		End Property


		Public Overridable Property ActivityText() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityText
			Get
				Return CType(Getter("ActivityText"), String)
			End Get
			Set
				Setter("ActivityText", Value)
			End Set
		End Property


		Public Overridable Property AddressLabel() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AddressLabel
			Get
				Return CType(Getter("AddressLabel"), String)
			End Get
			Set
				Setter("AddressLabel", Value)
			End Set
		End Property


		''' <summary>
		''' The ICode object is kept under the key; CallTypeCodeString below reads and writes the
		''' same key, so the typed view and the string view never hold separate values.
		''' </summary>
		Public Overridable Property CallTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTypeCode
			Get
				Return CType(Getter("CallTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CallTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' Unlike the typed property, this one is not Overridable; its setter calls CallTypeCode,
		''' so any subclass override of the typed property also governs string assignments.
		''' </summary>
		Public Property CallTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTypeCodeString
			Get
				' The Getter overload with True reads the same CallTypeCode key and is cast to
				' String, which gives the textual form of the stored code instead of the ICode
				' object.
				Return CType(Getter("CallTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Assigning a string first reads the current code object, then asks its List for
				' the entry matching Value and converts that entry with ToCodeObject. The result
				' is assigned back through CallTypeCode, so the write still reaches Setter. The
				' current code object must exist for this lookup to run.
				CallTypeCode = CallTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property CallTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTopicCode
			Get
				Return CType(Getter("CallTopicCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CallTopicCode", Value)
			End Set
		End Property

		Public Property CallTopicCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTopicCodeString
			Get
				Return CType(Getter("CallTopicCode", True), String)
			End Get
			Set(ByVal Value As String)
				CallTopicCode = CallTopicCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Stored under its own key; setting CallTopicCode does not clear or change it here, and
		''' CallTopicSubCodeDescription comes from a Friend field rather than from this code.
		''' </summary>
		Public Overridable Property CallTopicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTopicSubcode
			Get
				Return CType(Getter("CallTopicSubcode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CallTopicSubcode", Value)
			End Set
		End Property

		Public Property CallTopicSubcodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTopicSubcodeString
			Get
				Return CType(Getter("CallTopicSubcode", True), String)
			End Get
			Set(ByVal Value As String)
				CallTopicSubcode = CallTopicSubcode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property PersonContacted() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.PersonContacted
			Get
				Return CType(Getter("PersonContacted"), String)
			End Get
			Set
				Setter("PersonContacted", Value)
			End Set
		End Property


		''' <summary>
		''' ResolvedFlag and ResolvedDate are independent keys; setting one here leaves the other
		''' unchanged.
		''' </summary>
		Public Overridable Property ResolvedFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ResolvedFlag
			Get
				Return CType(Getter("ResolvedFlag"), Boolean)
			End Get
			Set
				Setter("ResolvedFlag", Value)
			End Set
		End Property


		''' <summary>
		''' Raw key value for the referenced customer; ReferenceCustomer further down is read under
		''' a different key as an ICustomer, and this class does not keep the two in step.
		''' </summary>
		Public Overridable Property ReferenceMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ReferenceMasterCustomer
			Get
				Return CType(Getter("ReferenceMasterCustomer"), String)
			End Get
			Set
				Setter("ReferenceMasterCustomer", Value)
			End Set
		End Property


		Public Overridable Property ReferenceSubCustomer() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ReferenceSubCustomer
			Get
				Return CType(Getter("ReferenceSubCustomer"), Int32)
			End Get
			Set
				Setter("ReferenceSubCustomer", Value)
			End Set
		End Property


		Public Overridable Property FollowupDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FollowupDate
			Get
				Return CType(Getter("FollowupDate"), Date)
			End Get
			Set
				Setter("FollowupDate", Value)
			End Set
		End Property


		Public Overridable Property FollowupActionDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FollowupActionDate
			Get
				Return CType(Getter("FollowupActionDate"), Date)
			End Get
			Set
				Setter("FollowupActionDate", Value)
			End Set
		End Property


		''' <summary>
		''' Stored Int64 link; ParentActivityRecord is read under a different key, and
		''' GetParentActivityId throws in this class, so this property is the only working way to
		''' read the link here.
		''' </summary>
		Public Overridable Property ParentActivityId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ParentActivityId
			Get
				Return CType(Getter("ParentActivityId"), Int64)
			End Get
			Set
				Setter("ParentActivityId", Value)
			End Set
		End Property


		''' <summary>
		''' No setter exists, so through this class and ICustomerActivity the value can only be
		''' read; whatever fills the key does so outside these accessors.
		''' </summary>
		Public Overridable ReadOnly Property EmailHeader() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.EmailHeader
			Get
				Return CType(Getter("EmailHeader"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property EmailFileName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.EmailFileName
			Get
				Return CType(Getter("EmailFileName"), String)
			End Get
		End Property


		Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
			Set
				Setter("Comments", Value)
			End Set
		End Property


		Public Overridable Property MarketCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MarketCode
			Get
				Return CType(Getter("MarketCode"), String)
			End Get
			Set
				Setter("MarketCode", Value)
			End Set
		End Property


		Public Overridable Property ListCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ListCode
			Get
				Return CType(Getter("ListCode"), String)
			End Get
			Set
				Setter("ListCode", Value)
			End Set
		End Property


		Public Overridable Property ProspectId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ProspectId
			Get
				Return CType(Getter("ProspectId"), String)
			End Get
			Set
				Setter("ProspectId", Value)
			End Set
		End Property


		Public Overridable Property DetailDisplayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.DetailDisplayFlag
			Get
				Return CType(Getter("DetailDisplayFlag"), Boolean)
			End Get
			Set
				Setter("DetailDisplayFlag", Value)
			End Set
		End Property


		''' <summary>
		''' AddedBy, AddedOn, ChangedBy and ChangedOn are all read-only here; nothing in this class
		''' writes their keys, yet they are still included in the PropertyDescriptors order.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property


		''' <summary>
		''' Read-only Int64 under its own key; no code in this class writes it or compares it.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Int64)
			End Get
		End Property


		Public Overridable Property EmployerMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.EmployerMasterCustomer
			Get
				Return CType(Getter("EmployerMasterCustomer"), String)
			End Get
			Set
				Setter("EmployerMasterCustomer", Value)
			End Set
		End Property


		Public Overridable Property EmployerSubCustomer() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.EmployerSubCustomer
			Get
				Return CType(Getter("EmployerSubCustomer"), Int32)
			End Get
			Set
				Setter("EmployerSubCustomer", Value)
			End Set
		End Property


		Public Overridable Property BillMasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.BillMasterCustomerId
			Get
				Return CType(Getter("BillMasterCustomerId"), String)
			End Get
			Set
				Setter("BillMasterCustomerId", Value)
			End Set
		End Property


		Public Overridable Property BillSubCustomerId() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.BillSubCustomerId
			Get
				Return CType(Getter("BillSubCustomerId"), Int32)
			End Get
			Set
				Setter("BillSubCustomerId", Value)
			End Set
		End Property


		''' <summary>
		''' Returns an object rather than a scalar. The Getter result is cast to
		''' ICustomerActivityText, and a stored value of any other type makes the CType throw an
		''' InvalidCastException at run time.
		''' </summary>
		Public Overridable ReadOnly Property Text() As CALNENIX.API.CustomerInfo.ICustomerActivityText Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Text
			Get
				Return CType(Getter("Text"), CALNENIX.API.CustomerInfo.ICustomerActivityText)
			End Get
		End Property


		Public Overridable Property CustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerClassCode
			Get
				Return CType(Getter("CustomerClassCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CustomerClassCode", Value)
			End Set
		End Property

		Public Property CustomerClassCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerClassCodeString
			Get
				Return CType(Getter("CustomerClassCode", True), String)
			End Get
			Set(ByVal Value As String)
				CustomerClassCode = CustomerClassCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property CustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerStatusCode
			Get
				Return CType(Getter("CustomerStatusCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CustomerStatusCode", Value)
			End Set
		End Property

		Public Property CustomerStatusCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerStatusCodeString
			Get
				Return CType(Getter("CustomerStatusCode", True), String)
			End Get
			Set(ByVal Value As String)
				CustomerStatusCode = CustomerStatusCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ParentProduct() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ParentProduct
			Get
				Return CType(Getter("ParentProduct"), String)
			End Get
			Set
				Setter("ParentProduct", Value)
			End Set
		End Property


		Public Overridable Property ProductCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ProductCode
			Get
				Return CType(Getter("ProductCode"), String)
			End Get
			Set
				Setter("ProductCode", Value)
			End Set
		End Property


		''' <summary>
		''' RateStructure and RateCode are separate keys; assigning one does not narrow or reset the
		''' other in this class.
		''' </summary>
		Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RateStructure
			Get
				Return CType(Getter("RateStructure"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("RateStructure", Value)
			End Set
		End Property

		Public Property RateStructureString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RateStructureString
			Get
				Return CType(Getter("RateStructure", True), String)
			End Get
			Set(ByVal Value As String)
				RateStructure = RateStructure.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RateCode
			Get
				Return CType(Getter("RateCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("RateCode", Value)
			End Set
		End Property

		Public Property RateCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RateCodeString
			Get
				Return CType(Getter("RateCode", True), String)
			End Get
			Set(ByVal Value As String)
				RateCode = RateCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Decimal keeps amounts in exact decimal digits; an unset value converted by CType reads
		''' as 0.
		''' </summary>
		Public Overridable Property BaseTotalAmount() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerActivity.BaseTotalAmount
			Get
				Return CType(Getter("BaseTotalAmount"), Decimal)
			End Get
			Set
				Setter("BaseTotalAmount", Value)
			End Set
		End Property


		Public Overridable Property PrivateContactFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.PrivateContactFlag
			Get
				Return CType(Getter("PrivateContactFlag"), Boolean)
			End Get
			Set
				Setter("PrivateContactFlag", Value)
			End Set
		End Property


		''' <summary>
		''' Int64, unlike the Int32 line number, so large quantities fit; an unset value reads as 0.
		''' </summary>
		Public Overridable Property OrderQuantity() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrderQuantity
			Get
				Return CType(Getter("OrderQuantity"), Int64)
			End Get
			Set
				Setter("OrderQuantity", Value)
			End Set
		End Property


		Public Overridable Property LetterId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.LetterId
			Get
				Return CType(Getter("LetterId"), String)
			End Get
			Set
				Setter("LetterId", Value)
			End Set
		End Property


		''' <summary>
		''' Read-only object under the Customer key, distinct from the MasterCustomerId and
		''' SubCustomerId strings that a caller can set.
		''' </summary>
		Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Customer
			Get
				Return CType(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property


		Public Overridable Property KeyCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.KeyCode
			Get
				Return CType(Getter("KeyCode"), String)
			End Get
			Set
				Setter("KeyCode", Value)
			End Set
		End Property


		''' <summary>
		''' Although ActivityCodeList exists, this setter does not check Value against it; only
		''' ActivityCodeString resolves text through a list, and it uses the current code object's
		''' own List.
		''' </summary>
		Public Overridable Property ActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityCode
			Get
				Return CType(Getter("ActivityCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("ActivityCode", Value)
			End Set
		End Property

		Public Property ActivityCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityCodeString
			Get
				Return CType(Getter("ActivityCode", True), String)
			End Get
			Set(ByVal Value As String)
				ActivityCode = ActivityCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ActivitySubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivitySubcode
			Get
				Return CType(Getter("ActivitySubcode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("ActivitySubcode", Value)
			End Set
		End Property

		Public Property ActivitySubcodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivitySubcodeString
			Get
				Return CType(Getter("ActivitySubcode", True), String)
			End Get
			Set(ByVal Value As String)
				ActivitySubcode = ActivitySubcode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property CommitteeMemberId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteeMemberId
			Get
				Return CType(Getter("CommitteeMemberId"), Int64)
			End Get
			Set
				Setter("CommitteeMemberId", Value)
			End Set
		End Property


		''' <summary>
		''' CommitteePositionCode and CommitteePositionSubCode are stored independently; assigning
		''' the main code does not reset the subcode here.
		''' </summary>
		Public Overridable Property CommitteePositionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteePositionCode
			Get
				Return CType(Getter("CommitteePositionCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CommitteePositionCode", Value)
			End Set
		End Property

		Public Property CommitteePositionCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteePositionCodeString
			Get
				Return CType(Getter("CommitteePositionCode", True), String)
			End Get
			Set(ByVal Value As String)
				CommitteePositionCode = CommitteePositionCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property CommitteePositionSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteePositionSubCode
			Get
				Return CType(Getter("CommitteePositionSubCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("CommitteePositionSubCode", Value)
			End Set
		End Property

		Public Property CommitteePositionSubCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteePositionSubCodeString
			Get
				Return CType(Getter("CommitteePositionSubCode", True), String)
			End Get
			Set(ByVal Value As String)
				CommitteePositionSubCode = CommitteePositionSubCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' CommitteeTermBeginDate and CommitteeTermEndDate are stored separately, and this class
		''' enforces no ordering between them.
		''' </summary>
		Public Overridable Property CommitteeTermBeginDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteeTermBeginDate
			Get
				Return CType(Getter("CommitteeTermBeginDate"), Date)
			End Get
			Set
				Setter("CommitteeTermBeginDate", Value)
			End Set
		End Property


		Public Overridable Property CommitteeTermEndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CommitteeTermEndDate
			Get
				Return CType(Getter("CommitteeTermEndDate"), Date)
			End Get
			Set
				Setter("CommitteeTermEndDate", Value)
			End Set
		End Property


		Public Overridable Property RepresentingMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RepresentingMasterCustomer
			Get
				Return CType(Getter("RepresentingMasterCustomer"), String)
			End Get
			Set
				Setter("RepresentingMasterCustomer", Value)
			End Set
		End Property


		Public Overridable Property RepresentingSubCustomer() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.RepresentingSubCustomer
			Get
				Return CType(Getter("RepresentingSubCustomer"), Int32)
			End Get
			Set
				Setter("RepresentingSubCustomer", Value)
			End Set
		End Property


		''' <summary>
		''' Read-only collection taken from the store; nothing in this class adds to it, and
		''' AddFollowupRecord throws.
		''' </summary>
		Public Overridable ReadOnly Property FollowUpActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FollowUpActivities
			Get
				Return CType(Getter("FollowUpActivities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property


		Public Overridable Property ResolvedDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ResolvedDate
			Get
				Return CType(Getter("ResolvedDate"), Date)
			End Get
			Set
				Setter("ResolvedDate", Value)
			End Set
		End Property


		Public Overridable ReadOnly Property ReferenceCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ReferenceCustomer
			Get
				Return CType(Getter("ReferenceCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property


		Public Overridable ReadOnly Property Employer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Employer
			Get
				Return CType(Getter("Employer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property


		''' <summary>
		''' Typed staff code; StaffUserInfo below is read under its own key and is not refreshed
		''' here when this value changes.
		''' </summary>
		Public Overridable Property StaffUserId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.StaffUserId
			Get
				Return CType(Getter("StaffUserId"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("StaffUserId", Value)
			End Set
		End Property

		Public Property StaffUserIdString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.StaffUserIdString
			Get
				Return CType(Getter("StaffUserId", True), String)
			End Get
			Set(ByVal Value As String)
				' Resolves through StaffUserId's own List, not through StaffUserIdActiveList, so
				' assigning an active list does not change which strings this setter can resolve.
				StaffUserId = StaffUserId.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Subsystem
			Get
				Return CType(Getter("Subsystem"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("Subsystem", Value)
			End Set
		End Property

		Public Property SubsystemString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.SubsystemString
			Get
				Return CType(Getter("Subsystem", True), String)
			End Get
			Set(ByVal Value As String)
				Subsystem = Subsystem.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable ReadOnly Property ParentActivityRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ParentActivityRecord
			Get
				Return CType(Getter("ParentActivityRecord"), CALNENIX.API.CustomerInfo.ICustomerActivity)
			End Get
		End Property


		Public Overridable ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements CALNENIX.API.CustomerInfo.ICustomerActivity.LetterInfo
			Get
				Return CType(Getter("LetterInfo"), CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
			End Get
		End Property


		Public Overridable ReadOnly Property CustomerActivityOutlookMsgInfo() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerActivityOutlookMsgInfo
			Get
				Return CType(Getter("CustomerActivityOutlookMsgInfo"), CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
			End Get
		End Property


		''' <summary>
		''' Read-only Int32 under its own key; it is still listed in the PropertyDescriptors order.
		''' </summary>
		Public Overridable ReadOnly Property ActivityMessageId() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityMessageId
			Get
				Return CType(Getter("ActivityMessageId"), Int32)
			End Get
		End Property


		Public Overridable ReadOnly Property StaffUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.CustomerInfo.ICustomerActivity.StaffUserInfo
			Get
				Return CType(Getter("StaffUserInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
			End Get
		End Property


		Public Overridable Property PlanId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.PlanId
			Get
				Return CType(Getter("PlanId"), String)
			End Get
			Set
				Setter("PlanId", Value)
			End Set
		End Property


		Public Overridable Property AbstractSubmissionId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AbstractSubmissionId
			Get
				Return CType(Getter("AbstractSubmissionId"), Int64)
			End Get
			Set
				Setter("AbstractSubmissionId", Value)
			End Set
		End Property


		Public Overridable Property AuthorRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AuthorRoleCode
			Get
				Return CType(Getter("AuthorRoleCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("AuthorRoleCode", Value)
			End Set
		End Property

		Public Property AuthorRoleCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AuthorRoleCodeString
			Get
				Return CType(Getter("AuthorRoleCode", True), String)
			End Get
			Set(ByVal Value As String)
				AuthorRoleCode = AuthorRoleCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' One of only two Friend-field properties with a public setter, the other being
		''' IsActivityDocumentDeleteRequired; it reads and writes the field directly, bypassing the
		''' keyed store.
		''' </summary>
		Public Overridable Property StaffUserIdActiveList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomerActivity.StaffUserIdActiveList
			Get
				Return _StaffUserIdActiveList
			End Get
			Set
				_StaffUserIdActiveList = Value
			End Set
		End Property


		Public Overridable ReadOnly Property NTSSentMessageUniqueID() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.NTSSentMessageUniqueID
			Get
				Return CType(Getter("NTSSentMessageUniqueID"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.CustomerInfo.ICustomerActivity.NotificationSentMessage
			Get
				Return CType(Getter("NotificationSentMessage"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
			End Get
		End Property


		''' <summary>
		''' Returns the Friend field directly; the value is Nothing until other code in the assembly
		''' sets it.
		''' </summary>
		Public Overridable ReadOnly Property ActivityCodeList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityCodeList
			Get
				Return _ActivityCodeList
			End Get
		End Property


		Public Overridable ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomerActivity.SubsystemList
			Get
				Return _SubsystemList
			End Get
		End Property

		Public Overridable ReadOnly Property CallTopicSubCodeDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CallTopicSubCodeDescription
			Get
				Return _CallTopicSubCodeDescription
			End Get
		End Property

		''' <summary>
		''' MarketCode, ListCode and KeyCode hold plain strings, while MarketCodeInfo, ListCodeInfo
		''' and KeyCodeInfo are separate keys read as marketing objects; setting a code string here
		''' does not refresh them.
		''' </summary>
		Public Overridable ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MarketCodeInfo
			Get
				Return CType(Getter("MarketCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
			End Get
		End Property


		Public Overridable ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ListCodeInfo
			Get
				Return CType(Getter("ListCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingListMaster)
			End Get
		End Property


		Public Overridable ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster Implements CALNENIX.API.CustomerInfo.ICustomerActivity.KeyCodeInfo
			Get
				Return CType(Getter("KeyCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMailMaster)
			End Get
		End Property


		Public Overridable Property OutlookActivityId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OutlookActivityId
			Get
				Return CType(Getter("OutlookActivityId"), String)
			End Get
			Set
				Setter("OutlookActivityId", Value)
			End Set
		End Property


		Public Overridable Property OutlookConversationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OutlookConversationId
			Get
				Return CType(Getter("OutlookConversationId"), String)
			End Get
			Set
				Setter("OutlookConversationId", Value)
			End Set
		End Property


		''' <summary>
		''' FundRaisingProspectMovesPlanId and the task name are stored separately from the
		''' ProspectMovesPlanInfo object, which this class does not reload when either changes.
		''' </summary>
		Public Overridable Property FundRaisingProspectMovesPlanId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FundRaisingProspectMovesPlanId
			Get
				Return CType(Getter("FundRaisingProspectMovesPlanId"), Int64)
			End Get
			Set
				Setter("FundRaisingProspectMovesPlanId", Value)
			End Set
		End Property


		Public Overridable Property FundRaisingProspectMovesPlanTaskName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FundRaisingProspectMovesPlanTaskName
			Get
				Return CType(Getter("FundRaisingProspectMovesPlanTaskName"), String)
			End Get
			Set
				Setter("FundRaisingProspectMovesPlanTaskName", Value)
			End Set
		End Property


		''' <summary>
		''' Campaign, Fund and Appeal each follow the code-pair pattern; none of their setters
		''' checks the other two.
		''' </summary>
		Public Overridable Property Campaign() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Campaign
			Get
				Return CType(Getter("Campaign"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("Campaign", Value)
			End Set
		End Property

		Public Property CampaignString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CampaignString
			Get
				Return CType(Getter("Campaign", True), String)
			End Get
			Set(ByVal Value As String)
				Campaign = Campaign.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property Fund() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Fund
			Get
				Return CType(Getter("Fund"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("Fund", Value)
			End Set
		End Property

		Public Property FundString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FundString
			Get
				Return CType(Getter("Fund", True), String)
			End Get
			Set(ByVal Value As String)
				Fund = Fund.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property Appeal() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Appeal
			Get
				Return CType(Getter("Appeal"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("Appeal", Value)
			End Set
		End Property

		Public Property AppealString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AppealString
			Get
				Return CType(Getter("Appeal", True), String)
			End Get
			Set(ByVal Value As String)
				Appeal = Appeal.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property FundRaisingAppealActivityId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.FundRaisingAppealActivityId
			Get
				Return CType(Getter("FundRaisingAppealActivityId"), Int64)
			End Get
			Set
				Setter("FundRaisingAppealActivityId", Value)
			End Set
		End Property


		''' <summary>
		''' AppealActivityCode, the FundRaisingAppealActivityId number, the AppealActivity object
		''' and the Friend-held AppealActivityDescription are all independent; none is derived from
		''' another here.
		''' </summary>
		Public Overridable Property AppealActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AppealActivityCode
			Get
				Return CType(Getter("AppealActivityCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Setter("AppealActivityCode", Value)
			End Set
		End Property

		Public Property AppealActivityCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AppealActivityCodeString
			Get
				Return CType(Getter("AppealActivityCode", True), String)
			End Get
			Set(ByVal Value As String)
				AppealActivityCode = AppealActivityCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable ReadOnly Property AppealActivity() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AppealActivity
			Get
				Return CType(Getter("AppealActivity"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
			End Get
		End Property


		Public Overridable ReadOnly Property ProspectMovesPlanInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ProspectMovesPlanInfo
			Get
				Return CType(Getter("ProspectMovesPlanInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
			End Get
		End Property


		''' <summary>
		''' ReferenceProductsCount comes from a Friend field and is not computed from this
		''' collection.
		''' </summary>
		Public Overridable ReadOnly Property ReferenceProducts() As CALNENIX.API.CustomerInfo.ICustomerActivityProducts Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ReferenceProducts
			Get
				Return CType(Getter("ReferenceProducts"), CALNENIX.API.CustomerInfo.ICustomerActivityProducts)
			End Get
		End Property


		Public Overridable Property Resolution() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.Resolution
			Get
				Return CType(Getter("Resolution"), String)
			End Get
			Set
				Setter("Resolution", Value)
			End Set
		End Property


		Public Overridable Property OnBehalfMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OnBehalfMasterCustomer
			Get
				Return CType(Getter("OnBehalfMasterCustomer"), String)
			End Get
			Set
				Setter("OnBehalfMasterCustomer", Value)
			End Set
		End Property


		Public Overridable Property OnBehalfSubCustomer() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OnBehalfSubCustomer
			Get
				Return CType(Getter("OnBehalfSubCustomer"), Int32)
			End Get
			Set
				Setter("OnBehalfSubCustomer", Value)
			End Set
		End Property


		''' <summary>
		''' Returns the Friend counter; it is zero until assembly code sets it, regardless of what
		''' MoreSubjects holds.
		''' </summary>
		Public Overridable ReadOnly Property MoreSubjectsCount() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MoreSubjectsCount
			Get
				Return _MoreSubjectsCount
			End Get
		End Property


		Public Overridable ReadOnly Property AttachmentsCount() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AttachmentsCount
			Get
				Return _AttachmentsCount
			End Get
		End Property

		Public Overridable ReadOnly Property ReferenceProductsCount() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ReferenceProductsCount
			Get
				Return _ReferenceProductsCount
			End Get
		End Property
		''' <summary>
		''' Read-only view of the Friend field; callers cannot replace the helper through this
		''' interface.
		''' </summary>
		Public Overridable ReadOnly Property CustomerHeaderHelper() As CALNENIX.API.Core.ICustomerHeaderHelper Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CustomerHeaderHelper
			Get
				Return _CustomerHeaderHelper
			End Get
		End Property

		Public Overridable ReadOnly Property MoreSubjects() As CALNENIX.API.CustomerInfo.ICustomerActivitySubjects Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MoreSubjects
			Get
				Return CType(Getter("MoreSubjects"), CALNENIX.API.CustomerInfo.ICustomerActivitySubjects)
			End Get
		End Property


		Public Overridable ReadOnly Property OnBehalfCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OnBehalfCustomer
			Get
				Return CType(Getter("OnBehalfCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property


		Public Overridable ReadOnly Property ActivityDocs() As CALNENIX.API.CustomerInfo.ICustomerActivityDocuments Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ActivityDocs
			Get
				Return CType(Getter("ActivityDocs"), CALNENIX.API.CustomerInfo.ICustomerActivityDocuments)
			End Get
		End Property

		''' <summary>
		''' Held in a Friend field outside the keyed store, and not named in the PropertyDescriptors
		''' order; both document-deleting methods in this class throw.
		''' </summary>
		Public Overridable Property IsActivityDocumentDeleteRequired() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.IsActivityDocumentDeleteRequired
			Get
				Return _IsActivityDocumentDeleteRequired
			End Get
			Set
				_IsActivityDocumentDeleteRequired = Value
			End Set
		End Property

		Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.LastFirstName
			Get
				Return _LastFirstName
			End Get
		End Property


		''' <summary>
		''' Stored under its own key like the other strings, and listed near the end of the
		''' PropertyDescriptors order.
		''' </summary>
		Public Overridable Property MKT800EmailMessageCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MKT800EmailMessageCode
			Get
				Return CType(Getter("MKT800EmailMessageCode"), String)
			End Get
			Set
				Setter("MKT800EmailMessageCode", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property AppealActivityDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AppealActivityDescription
			Get
				Return _AppealActivityDescription
			End Get
		End Property

		Public Overridable Property MKT800STDLetterFileName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.MKT800STDLetterFileName
			Get
				Return CType(Getter("MKT800STDLetterFileName"), String)
			End Get
			Set
				Setter("MKT800STDLetterFileName", Value)
			End Set
		End Property


		''' <summary>
		''' Stored string whose name is the last entry, order(78), in PropertyDescriptors.
		''' </summary>
		Public Overridable Property ListSegment() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.ListSegment
			Get
				Return CType(Getter("ListSegment"), String)
			End Get
			Set
				Setter("ListSegment", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property OrderNoLineNo() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.OrderNoLineNo
			Get
				Return _OrderNoLineNo
			End Get
		End Property


		''' <summary>
		''' Every action method in this class only throws NotImplementedException. Each one is
		''' Overridable, so it must be overridden in a subclass before callers of ICustomerActivity
		''' can use it.
		''' </summary>
		Public Overridable Function AddFollowupRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AddFollowupRecord
			Throw New System.NotImplementedException(" AddFollowupRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		Public Overridable Function AssignBestStaffToHandleCall() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivity.AssignBestStaffToHandleCall
			Throw New System.NotImplementedException(" AssignBestStaffToHandleCall is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		''' <summary>
		''' The parameters are never read before the exception, so a caller gets
		''' NotImplementedException whatever path or name it passes, Nothing included.
		''' </summary>
		Public Overridable Function CreateActivityDocument(ByVal DocumentPath As String, ByVal DocumentName As String) As CALNENIX.API.CustomerInfo.ICustomerActivityDocument Implements CALNENIX.API.CustomerInfo.ICustomerActivity.CreateActivityDocument
			Throw New System.NotImplementedException(" CreateActivityDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		Public Overridable Function DeleteActivityDocument(ByVal CustomerActivityDocumentId As Int64) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.DeleteActivityDocument
			Throw New System.NotImplementedException(" DeleteActivityDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		''' <summary>
		''' Throws for any plngValue; the stored link can still be read through the ParentActivityId
		''' property.
		''' </summary>
		Public Overridable Function GetParentActivityId(ByVal plngValue As Long) As Long Implements CALNENIX.API.CustomerInfo.ICustomerActivity.GetParentActivityId
			Throw New System.NotImplementedException(" GetParentActivityId is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		Public Overridable Function DeleteServerSideActivityDocument() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerActivity.DeleteServerSideActivityDocument
			Throw New System.NotImplementedException(" DeleteServerSideActivityDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function


		''' <summary>
		''' A Sub rather than a Function, but it behaves like the others: any call throws.
		''' </summary>
		Public Overridable Sub UpdateCustomerActivityInformation() Implements CALNENIX.API.CustomerInfo.ICustomerActivity.UpdateCustomerActivityInformation
			Throw New System.NotImplementedException(" UpdateCustomerActivityInformation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub


		''' <summary>
		''' Shared, so it can be called without an instance. It asks the type cache for the bindable
		''' properties of the API type mapped from ICustomerActivity and returns them in a fixed
		''' order. Because it reads the mapped type, the result depends on what
		''' GetAPITypeForInterface returns rather than on this class alone.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim pdc As System.ComponentModel.PropertyDescriptorCollection
			' Declaring an upper bound of 78 gives 79 slots, one for each name assigned below.
			' Adding a name means raising the bound; otherwise assigning order(79) throws
			' IndexOutOfRangeException.
			Dim order(78) As String
			' One-element array holding the single filter attribute.
			Dim attributes(0) As Attribute

			' The names follow the declaration order of the stored scalar and code properties. The
			' String twins, the Friend-field properties and object-valued properties such as
			' Customer and Text are not listed.
			order(0) = "CustomerActivityId"
			order(1) = "OrganizationId"
			order(2) = "OrganizationUnitId"
			order(3) = "MasterCustomerId"
			order(4) = "SubCustomerId"
			order(5) = "OrderNumber"
			order(6) = "OrderLineNumber"
			order(7) = "ActivityDate"
			order(8) = "ActivityText"
			order(9) = "AddressLabel"
			order(10) = "CallTypeCode"
			order(11) = "CallTopicCode"
			order(12) = "CallTopicSubcode"
			order(13) = "PersonContacted"
			order(14) = "ResolvedFlag"
			order(15) = "ReferenceMasterCustomer"
			order(16) = "ReferenceSubCustomer"
			order(17) = "FollowupDate"
			order(18) = "FollowupActionDate"
			order(19) = "ParentActivityId"
			order(20) = "EmailHeader"
			order(21) = "EmailFileName"
			order(22) = "Comments"
			order(23) = "MarketCode"
			order(24) = "ListCode"
			order(25) = "ProspectId"
			order(26) = "DetailDisplayFlag"
			order(27) = "AddedBy"
			order(28) = "AddedOn"
			order(29) = "ChangedBy"
			order(30) = "ChangedOn"
			order(31) = "ConcurrencyId"
			order(32) = "EmployerMasterCustomer"
			order(33) = "EmployerSubCustomer"
			order(34) = "BillMasterCustomerId"
			order(35) = "BillSubCustomerId"
			order(36) = "CustomerClassCode"
			order(37) = "CustomerStatusCode"
			order(38) = "ParentProduct"
			order(39) = "ProductCode"
			order(40) = "RateStructure"
			order(41) = "RateCode"
			order(42) = "BaseTotalAmount"
			order(43) = "PrivateContactFlag"
			order(44) = "OrderQuantity"
			order(45) = "LetterId"
			order(46) = "KeyCode"
			order(47) = "ActivityCode"
			order(48) = "ActivitySubcode"
			order(49) = "CommitteeMemberId"
			order(50) = "CommitteePositionCode"
			order(51) = "CommitteePositionSubCode"
			order(52) = "CommitteeTermBeginDate"
			order(53) = "CommitteeTermEndDate"
			order(54) = "RepresentingMasterCustomer"
			order(55) = "RepresentingSubCustomer"
			order(56) = "ResolvedDate"
			order(57) = "StaffUserId"
			order(58) = "Subsystem"
			order(59) = "ActivityMessageId"
			order(60) = "PlanId"
			order(61) = "AbstractSubmissionId"
			order(62) = "AuthorRoleCode"
			order(63) = "NTSSentMessageUniqueID"
			order(64) = "OutlookActivityId"
			order(65) = "OutlookConversationId"
			order(66) = "FundRaisingProspectMovesPlanId"
			order(67) = "FundRaisingProspectMovesPlanTaskName"
			order(68) = "Campaign"
			order(69) = "Fund"
			order(70) = "Appeal"
			order(71) = "FundRaisingAppealActivityId"
			order(72) = "AppealActivityCode"
			order(73) = "Resolution"
			order(74) = "OnBehalfMasterCustomer"
			order(75) = "OnBehalfSubCustomer"
			order(76) = "MKT800EmailMessageCode"
			order(77) = "MKT800STDLetterFileName"
			order(78) = "ListSegment"

			' BindableAttribute(True) is passed to the type cache as the filter, so the lookup
			' asks only for properties marked bindable.
			attributes(0) = New System.ComponentModel.BindableAttribute(True)

			' The Global prefix makes App resolve from the root namespace rather than from inside
			' CustomerInfo. The interface is first mapped to a concrete API type, whose properties
			' are then taken from the cache.
			pdc = Global.App.TypeCache.GetProperties(
				Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivity)), attributes)

			' Sort with a string array returns a new collection: the named properties come first
			' in array order, and any remaining ones follow in the default alphabetical sort. For
			' example, CustomerActivityId comes first and ListSegment 79th, and any bindable
			' property missing from the array comes after ListSegment.
			Return pdc.Sort(order)

		End Function

		#End Region

	End Class

End Namespace
