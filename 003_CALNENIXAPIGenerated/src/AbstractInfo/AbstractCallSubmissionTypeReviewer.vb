' Represents one reviewer assigned to a submission type of an abstract call, as a business object
' whose values are held by the BusinessObject base class. Every property forwards to the base
' Getter and Setter with the field name as a string key, so renaming a property does not rename
' its field. Code-valued fields come in pairs: an ICode property that holds the code object, and a
' String property that reads the same field as text and writes by turning the text back into a
' code object. Audit stamps, related objects and assignment counts have getters only. The shared
' PropertyDescriptors function returns the bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
	''' <summary>
	''' Serializable lets the runtime serialize instances, and the deserialization constructor
	''' further down rebuilds them; Description gives the type a readable name through
	''' System.ComponentModel.
	''' </summary>
	<Serializable, Description("Abstract Call Submission Type Reviewer")>
	Public Class AbstractCallSubmissionTypeReviewer
        Inherits BusinessObject
        Implements IAbstractCallSubmissionTypeReviewer

        ''' <summary>
        ''' The parameterless constructor leaves all setup to the base default constructor, so an
        ''' instance can be created first and filled in afterwards.
        ''' </summary>
        Public Sub New()
        End Sub

		''' <summary>
		''' Creates an object that belongs to a collection but has no row yet; Nothing is cast to
		''' DataRow so the call binds to the base overload that takes a container and a row.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, CType(Nothing, DataRow))
		End Sub

		''' <summary>
		''' Hands an existing row and its owning collection to the base class unchanged; the
		''' container-only overload above makes the same call with no row.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone and leaves everything else to the base class.
		''' </summary>
		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This is the deserialization constructor that goes with the Serializable attribute. The
		''' base class restores the state, and this class declares no fields of its own to add.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Tells the base class which collection type holds objects of this kind; it must stay in
		''' step with the AbstractCallSubmissionTypeReviewers class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(AbstractCallSubmissionTypeReviewers)
			End Get
		End Property

		''' <summary>
		''' Each property like this one stores its value under the string key passed to Getter and
		''' Setter. The key must match the field name exactly, and the same strings appear in
		''' PropertyDescriptors below to set the order.
		''' </summary>
		Public Overridable Property AbstractCallSubmissionTypeReviewerId As Long Implements IAbstractCallSubmissionTypeReviewer.AbstractCallSubmissionTypeReviewerId
			Get
				Return Getter("AbstractCallSubmissionTypeReviewerId")
			End Get
			Set
				Setter("AbstractCallSubmissionTypeReviewerId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationId As String Implements IAbstractCallSubmissionTypeReviewer.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
			Set
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId As String Implements IAbstractCallSubmissionTypeReviewer.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property AbstractCallCode As String Implements IAbstractCallSubmissionTypeReviewer.AbstractCallCode
			Get
				Return Getter("AbstractCallCode")
			End Get
			Set
				Setter("AbstractCallCode", Value)
			End Set
		End Property

		Public Overridable Property SubmissionTypeCode As String Implements IAbstractCallSubmissionTypeReviewer.SubmissionTypeCode
			Get
				Return Getter("SubmissionTypeCode")
			End Get
			Set
				Setter("SubmissionTypeCode", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId As String Implements IAbstractCallSubmissionTypeReviewer.MasterCustomerId
			Get
				Return Getter("MasterCustomerId")
			End Get
			Set
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId As Integer Implements IAbstractCallSubmissionTypeReviewer.SubCustomerId
			Get
				Return Getter("SubCustomerId")
			End Get
			Set
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property EmailAddress As String Implements IAbstractCallSubmissionTypeReviewer.EmailAddress
			Get
				Return Getter("EmailAddress")
			End Get
			Set
				Setter("EmailAddress", Value)
			End Set
		End Property

		Public Overridable Property AppointmentDate As Date Implements IAbstractCallSubmissionTypeReviewer.AppointmentDate
			Get
				Return Getter("AppointmentDate")
			End Get
			Set
				Setter("AppointmentDate", Value)
			End Set
		End Property

		''' <summary>
		''' This is the typed half of a code pair and holds the whole code object;
		''' ParticipationStatusCodeString below exposes the same field as text.
		''' </summary>
		Public Overridable Property ParticipationStatusCode As ICode Implements IAbstractCallSubmissionTypeReviewer.ParticipationStatusCode
			Get
				Return Getter("ParticipationStatusCode")
			End Get
			Set
				Setter("ParticipationStatusCode", Value)
			End Set
		End Property

		Public Property ParticipationStatusCodeString As String Implements IAbstractCallSubmissionTypeReviewer.ParticipationStatusCodeString
			Get
				' Reads the same ParticipationStatusCode field, but the extra True argument asks
				' Getter for its string form instead of the code object.
				Return Getter("ParticipationStatusCode", True)
			End Get
			Set
				' Turns the text back into a code object by looking it up in the List of the
				' current code value. It then assigns through the typed property, so the write
				' still reaches Setter under the ParticipationStatusCode key.
				' ParticipationStatusCode must return an object when this setter runs.
				ParticipationStatusCode = ParticipationStatusCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ParticipationStatusDate As Date Implements IAbstractCallSubmissionTypeReviewer.ParticipationStatusDate
			Get
				Return Getter("ParticipationStatusDate")
			End Get
			Set
				Setter("ParticipationStatusDate", Value)
			End Set
		End Property

		Public Overridable Property Comments As String Implements IAbstractCallSubmissionTypeReviewer.Comments
			Get
				Return Getter("Comments")
			End Get
			Set
				Setter("Comments", Value)
			End Set
		End Property

		Public Overridable Property CommitteeMemberId As Long Implements IAbstractCallSubmissionTypeReviewer.CommitteeMemberId
			Get
				Return Getter("CommitteeMemberId")
			End Get
			Set
				Setter("CommitteeMemberId", Value)
			End Set
		End Property

		Public Overridable Property SourceCommitteeMasterCustomerId As String Implements IAbstractCallSubmissionTypeReviewer.SourceCommitteeMasterCustomerId
			Get
				Return Getter("SourceCommitteeMasterCustomerId")
			End Get
			Set
				Setter("SourceCommitteeMasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SourceCommitteeSubCustomerId As Integer Implements IAbstractCallSubmissionTypeReviewer.SourceCommitteeSubCustomerId
			Get
				Return Getter("SourceCommitteeSubCustomerId")
			End Get
			Set
				Setter("SourceCommitteeSubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property ReviewerSourceCode As ICode Implements IAbstractCallSubmissionTypeReviewer.ReviewerSourceCode
			Get
				Return Getter("ReviewerSourceCode")
			End Get
			Set
				Setter("ReviewerSourceCode", Value)
			End Set
		End Property

		Public Property ReviewerSourceCodeString As String Implements IAbstractCallSubmissionTypeReviewer.ReviewerSourceCodeString
			Get
				Return Getter("ReviewerSourceCode", True)
			End Get
			Set
				' Follows the same pattern as ParticipationStatusCodeString: it looks the text up
				' in the list of the current ReviewerSourceCode, then stores the result through
				' the typed property.
				ReviewerSourceCode = ReviewerSourceCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' The audit fields from here to ConcurrencyId have only getters, so callers cannot assign
		''' them through these properties.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date Implements IAbstractCallSubmissionTypeReviewer.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy As String Implements IAbstractCallSubmissionTypeReviewer.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As Date Implements IAbstractCallSubmissionTypeReviewer.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractCallSubmissionTypeReviewer.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractCallSubmissionTypeReviewer.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

		''' <summary>
		''' Related objects such as this customer are read by name through Getter, like plain
		''' fields. None of them has a setter, and none appears in the PropertyDescriptors order
		''' list.
		''' </summary>
		Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements IAbstractCallSubmissionTypeReviewer.CustomerInfo
			Get
				Return Getter("CustomerInfo")
			End Get
			
		End Property

		Public Overridable ReadOnly Property AbstractReviewerInfo As IAbstractReviewer Implements IAbstractCallSubmissionTypeReviewer.AbstractReviewerInfo
			Get
				Return Getter("AbstractReviewerInfo")
			End Get
			
		End Property

		Public Overridable ReadOnly Property CommitteeMemberInfo As ICommitteeMember Implements IAbstractCallSubmissionTypeReviewer.CommitteeMemberInfo
			Get
				Return Getter("CommitteeMemberInfo")
			End Get
			
		End Property

		Public Overridable ReadOnly Property AbstractCallSubmissionTypeStaffInfo As IAbstractCallSubmissionTypeStaff Implements IAbstractCallSubmissionTypeReviewer.AbstractCallSubmissionTypeStaffInfo
			Get
				Return Getter("AbstractCallSubmissionTypeStaffInfo")
			End Get
			
		End Property

		''' <summary>
		''' CommitteeInfo is typed as ICustomer rather than as a committee interface, so callers get
		''' the committee through the customer interface.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeInfo As ICustomer Implements IAbstractCallSubmissionTypeReviewer.CommitteeInfo
			Get
				Return Getter("CommitteeInfo")
			End Get
			
		End Property

		Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo As IAbstractCallSubmissionType Implements IAbstractCallSubmissionTypeReviewer.AbstractCallSubmissionTypeInfo
			Get
				Return Getter("AbstractCallSubmissionTypeInfo")
			End Get
			
		End Property

		Public Overridable ReadOnly Property AbstractSubmissionReviewers As IAbstractSubmissionReviewers Implements IAbstractCallSubmissionTypeReviewer.AbstractSubmissionReviewers
			Get
				Return Getter("AbstractSubmissionReviewers")
			End Get
			
		End Property

		Public Overridable Property ReviewerRoleCode As ICode Implements IAbstractCallSubmissionTypeReviewer.ReviewerRoleCode
			Get
				Return Getter("ReviewerRoleCode")
			End Get
			Set
				Setter("ReviewerRoleCode", Value)
			End Set
		End Property

		Public Property ReviewerRoleCodeString As String Implements IAbstractCallSubmissionTypeReviewer.ReviewerRoleCodeString
			Get
				Return Getter("ReviewerRoleCode", True)
			End Get
			Set
				' Looks the text up in the list of the current ReviewerRoleCode and assigns
				' through the typed property, the same as the other String twins.
				ReviewerRoleCode = ReviewerRoleCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ParticipationReasonCode As ICode Implements IAbstractCallSubmissionTypeReviewer.ParticipationReasonCode
			Get
				Return Getter("ParticipationReasonCode")
			End Get
			Set
				Setter("ParticipationReasonCode", Value)
			End Set
		End Property

		Public Property ParticipationReasonCodeString As String Implements IAbstractCallSubmissionTypeReviewer.ParticipationReasonCodeString
			Get
				Return Getter("ParticipationReasonCode", True)
			End Get
			Set
				ParticipationReasonCode = ParticipationReasonCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' The four assignment counts are read-only, and they are the last four names in the
		''' PropertyDescriptors order.
		''' </summary>
		Public Overridable ReadOnly Property NumberOfAssignments As Integer Implements IAbstractCallSubmissionTypeReviewer.NumberOfAssignments
			Get
				Return Getter("NumberOfAssignments")
			End Get
			
		End Property

		Public Overridable ReadOnly Property NumberOfOpenAssignments As Integer Implements IAbstractCallSubmissionTypeReviewer.NumberOfOpenAssignments
			Get
				Return Getter("NumberOfOpenAssignments")
			End Get
			
		End Property

		Public Overridable ReadOnly Property NoOfPendingAssignmentInvites As Integer Implements IAbstractCallSubmissionTypeReviewer.NoOfPendingAssignmentInvites
			Get
				Return Getter("NoOfPendingAssignmentInvites")
			End Get
			
		End Property

		Public Overridable ReadOnly Property NoOfDeclinedAssignments As Integer Implements IAbstractCallSubmissionTypeReviewer.NoOfDeclinedAssignments
			Get
				Return Getter("NoOfDeclinedAssignments")
			End Get
			
		End Property

		''' <summary>
		''' Shadows hides the base class function of the same name, so calling it through this class
		''' gives the descriptors for this interface. It gathers the properties marked bindable on
		''' the type mapped to IAbstractCallSubmissionTypeReviewer and returns them in the order
		''' written below.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim attributes() As Attribute
			' In VB the number is the upper bound, so arr(26) holds 27 names at indices 0 through
			' 26, and adding a name means raising this bound. Only stored fields are listed; the
			' String twins of code fields and the related-object properties are left out.
			Dim arr(26) As String
			arr(0) = "AbstractCallSubmissionTypeReviewerId"
			arr(1) = "OrganizationId"
			arr(2) = "OrganizationUnitId"
			arr(3) = "AbstractCallCode"
			arr(4) = "SubmissionTypeCode"
			arr(5) = "MasterCustomerId"
			arr(6) = "SubCustomerId"
			arr(7) = "EmailAddress"
			arr(8) = "AppointmentDate"
			arr(9) = "ParticipationStatusCode"
			arr(10) = "ParticipationStatusDate"
			arr(11) = "Comments"
			arr(12) = "CommitteeMemberId"
			arr(13) = "SourceCommitteeMasterCustomerId"
			arr(14) = "SourceCommitteeSubCustomerId"
			arr(15) = "ReviewerSourceCode"
			arr(16) = "AddedOn"
			arr(17) = "AddedBy"
			arr(18) = "ChangedOn"
			arr(19) = "ChangedBy"
			arr(20) = "ConcurrencyId"
			arr(21) = "ReviewerRoleCode"
			arr(22) = "ParticipationReasonCode"
			arr(23) = "NumberOfAssignments"
			arr(24) = "NumberOfOpenAssignments"
			arr(25) = "NoOfPendingAssignmentInvites"
			arr(26) = "NoOfDeclinedAssignments"
            ' The filter array has one element, BindableAttribute(True), so only properties marked
            ' bindable come back.
            ReDim attributes(0)
            attributes(0) = New BindableAttribute(True)
            ' The interface is first mapped to its API type, and the property lookup on
            ' Global.App.TypeCache for that type is then filtered by the attribute array.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeReviewer)), attributes)
            ' Sort with a name array returns a new collection in which the listed properties come
            ' first, in array order. Bindable properties not named in arr follow after them,
            ' sorted by name.
            Return pdc.Sort(arr)
		End Function

	End Class
End Namespace
