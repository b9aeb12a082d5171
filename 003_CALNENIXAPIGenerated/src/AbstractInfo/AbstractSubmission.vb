' Exposes one abstract submission record as a bindable business object. Nearly every property
' reads and writes a named field through the inherited Getter and Setter, converting the stored
' object with CLng, CStr, CBool, CDate, CDec, CInt or CType on the way out. Coded fields come in
' pairs: an ICode property, plus a String property whose getter calls Getter on the same field
' with a second True argument and whose setter looks the text up in the current code's List.
' Related records and child collections are read-only casts of Getter results to their interfaces.
' The shared PropertyDescriptors function lists the bindable properties in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace AbstractInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below. The Description
    ''' attribute is a System.ComponentModel attribute, so tools that read type metadata through
    ''' TypeDescriptor can show its text.
    ''' </summary>
    <Serializable, Description("Abstract Submission")>
    Public Class [AbstractSubmission]
        Inherits BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractSubmission

#Region "Member Variables"

        ''' <summary>
        ''' Starts as String.Empty, so EventStatusCode returns a non-Nothing string before anything
        ''' assigns it. The value lives only in this object, not behind Getter and Setter, so it is
        ''' not in the PropertyDescriptors name list, and the deserialization constructor at this
        ''' level does not restore it.
        ''' </summary>
        Friend _EventStatusCode As String = String.Empty
        ''' <summary>
        ''' Backs IsSubmissionFileDeleteRequired and defaults to False. Like _EventStatusCode, it is
        ''' kept outside the Getter/Setter field store and is not restored by this class's
        ''' deserialization constructor.
        ''' </summary>
        Friend _IsSubmissionFileDeleteRequired As Boolean
        ''' <summary>
        ''' CanEditSubmission has no setter, so this Friend field is the only way to change that
        ''' value, and only code in the same assembly can reach it. It defaults to False until such
        ''' code sets it.
        ''' </summary>
        Friend _CanEditSubmission As Boolean

#End Region

#Region "Constructors"
        ''' <summary>Default constructor.</summary>
        Public Sub New()
            ' Purposefully empty.
        End Sub
        ''' <summary>Constructor that allows you to specify the container.</summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Behaves like the container-and-row overload with Row set to Nothing.
            MyBase.New(Container, Nothing)
            ' Purposefully empty.
        End Sub
        ''' <summary>Constructor that allows you to specify the container, and override the default schema.</summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Binds the object to a given container and DataRow. The base class BusinessObject
            ' decides how the Getter and Setter calls below use that row.
            MyBase.New(Container, Row)
            ' Purposefully empty.
        End Sub
        ''' <summary>Constructor for overridding the schema and container.</summary>
        Public Sub New(ByVal Schema As ISchema)
            ' Passes a schema to the base instead of a container, for callers that need a schema
            ' other than the default.
            MyBase.New(Schema)
            ' Purposefully empty.
        End Sub
        ''' <summary>Used when deserializing an object.</summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Needed because the class is Serializable and the base restores its own state from
            ' info. Nothing is read back at this level, so the three Friend fields keep their
            ' initial values after deserialization.
            MyBase.New(info, context)
            ' No deserialization needed at this level.
        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Tells the base class which collection type holds items of this class. A subclass that
        ''' uses a different collection would override this again.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(AbstractSubmissions)
            End Get
        End Property

        ''' <summary>
        ''' Key of the record. If Getter returns Nothing, CLng gives 0. A DBNull or other
        ''' non-numeric object raises InvalidCastException. Every Int64 property below follows the
        ''' same conversion rule.
        ''' </summary>
        Public Overridable Property [AbstractSubmissionId] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionId
            Get
                ' The field name passed to Getter must match the name used in the schema and in
                ' PropertyNames below. A typo here compiles but fails only at run time.
                Return CLng(Getter("AbstractSubmissionId"))
            End Get
            Set(value As Int64)
                Setter("AbstractSubmissionId", value)
            End Set
        End Property
        ''' <summary>
        ''' Organization keys are held as String. CStr passes Nothing through, so an unset value
        ''' comes back as Nothing rather than an empty string.
        ''' </summary>
        Public Overridable Property [OrganizationId] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property
        Public Overridable Property [OrganizationUnitId] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property
        Public Overridable Property [AbstractCallCode] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractCallCode
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(value As String)
                Setter("AbstractCallCode", value)
            End Set
        End Property
        Public Overridable Property [SubmissionTypeCode] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SubmissionTypeCode
            Get
                Return CStr(Getter("SubmissionTypeCode"))
            End Get
            Set(value As String)
                Setter("SubmissionTypeCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Link to another submission, held as Int64. An unset value reads as 0 when Getter returns
        ''' Nothing, so 0 cannot be told apart from "no related submission" through this property.
        ''' </summary>
        Public Overridable Property [AbstractRelatedSubmissionId] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractRelatedSubmissionId
            Get
                Return CLng(Getter("AbstractRelatedSubmissionId"))
            End Get
            Set(value As Int64)
                Setter("AbstractRelatedSubmissionId", value)
            End Set
        End Property
        ''' <summary>
        ''' CDate of Nothing gives Date.MinValue, so an unset date reads as Date's default rather
        ''' than failing. The other Date properties behave the same way.
        ''' </summary>
        Public Overridable Property [SubmissionDate] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SubmissionDate
            Get
                Return CDate(Getter("SubmissionDate"))
            End Get
            Set(value As Date)
                Setter("SubmissionDate", value)
            End Set
        End Property
        ''' <summary>
        ''' Returns the coded value as an ICode object. CType passes Nothing through unchanged. An
        ''' object that does not implement ICode raises InvalidCastException.
        ''' </summary>
        Public Overridable Property [ExternalStatusCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExternalStatusCode
            Get
                Return CType(Getter("ExternalStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ExternalStatusCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text form of ExternalStatusCode. It reads the same field but passes True as Getter's
        ''' second argument and converts with CStr, so it works against the same store as the ICode
        ''' property.
        ''' </summary>
        Public Property [ExternalStatusCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExternalStatusCodeString
            Get
                Return CStr(Getter("ExternalStatusCode", True))
            End Get
            Set(value As String)
                ' Converts text back to a code. The current ExternalStatusCode object supplies its
                ' List, the entry for value is turned into a code object, and the result is
                ' assigned through the ICode setter. This needs ExternalStatusCode to be
                ' non-Nothing first, or the member access raises NullReferenceException.
                Me.ExternalStatusCode = Me.ExternalStatusCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' Second coded status field, built the same way as ExternalStatusCode but stored under its
        ''' own name.
        ''' </summary>
        Public Overridable Property [ExternalStatusReasonCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExternalStatusReasonCode
            Get
                Return CType(Getter("ExternalStatusReasonCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ExternalStatusReasonCode", value)
            End Set
        End Property
        ''' <summary>
        ''' String view of ExternalStatusReasonCode, read through Getter with the True argument,
        ''' like the other *CodeString properties.
        ''' </summary>
        Public Property [ExternalStatusReasonCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExternalStatusReasonCodeString
            Get
                Return CStr(Getter("ExternalStatusReasonCode", True))
            End Get
            Set(value As String)
                ' Same lookup pattern as the ExternalStatusCode string setter. It needs a
                ' non-Nothing ExternalStatusReasonCode to reach its List.
                Me.ExternalStatusReasonCode = Me.ExternalStatusReasonCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' Kept apart from the plain String SubmissionTypeCode above, so the type a submission is
        ''' accepted as can differ from the type it was submitted under.
        ''' </summary>
        Public Overridable Property [AcceptedAsSubmissionTypeCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedAsSubmissionTypeCode
            Get
                Return CType(Getter("AcceptedAsSubmissionTypeCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("AcceptedAsSubmissionTypeCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text form of AcceptedAsSubmissionTypeCode, read from the same field.
        ''' </summary>
        Public Property [AcceptedAsSubmissionTypeCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedAsSubmissionTypeCodeString
            Get
                Return CStr(Getter("AcceptedAsSubmissionTypeCode", True))
            End Get
            Set(value As String)
                ' Same List lookup as the other code string setters. The ICode property must
                ' already hold a code object.
                Me.AcceptedAsSubmissionTypeCode = Me.AcceptedAsSubmissionTypeCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' CBool of Nothing gives False, so an unset flag reads as False. All Boolean properties
        ''' here share this behavior.
        ''' </summary>
        Public Overridable Property [ConsiderForOtherTypeFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ConsiderForOtherTypeFlag
            Get
                Return CBool(Getter("ConsiderForOtherTypeFlag"))
            End Get
            Set(value As Boolean)
                Setter("ConsiderForOtherTypeFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' Product acceptance data is spread over four independent fields: this Id and the three
        ''' String fields below. Setting one does not update the others.
        ''' </summary>
        Public Overridable Property [AcceptedForProductId] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedForProductId
            Get
                Return CLng(Getter("AcceptedForProductId"))
            End Get
            Set(value As Int64)
                Setter("AcceptedForProductId", value)
            End Set
        End Property
        Public Overridable Property [AcceptedForParentProduct] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedForParentProduct
            Get
                Return CStr(Getter("AcceptedForParentProduct"))
            End Get
            Set(value As String)
                Setter("AcceptedForParentProduct", value)
            End Set
        End Property
        Public Overridable Property [AcceptedForProductCode] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedForProductCode
            Get
                Return CStr(Getter("AcceptedForProductCode"))
            End Get
            Set(value As String)
                Setter("AcceptedForProductCode", value)
            End Set
        End Property
        Public Overridable Property [AcceptedForProductSubsystem] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedForProductSubsystem
            Get
                Return CStr(Getter("AcceptedForProductSubsystem"))
            End Get
            Set(value As String)
                Setter("AcceptedForProductSubsystem", value)
            End Set
        End Property
        ''' <summary>
        ''' Issue and supplement positions are stored as Int64. Both read as 0 when Getter returns
        ''' Nothing.
        ''' </summary>
        Public Overridable Property [IssueSequence] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.IssueSequence
            Get
                Return CLng(Getter("IssueSequence"))
            End Get
            Set(value As Int64)
                Setter("IssueSequence", value)
            End Set
        End Property
        Public Overridable Property [SupplementSequence] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SupplementSequence
            Get
                Return CLng(Getter("SupplementSequence"))
            End Get
            Set(value As Int64)
                Setter("SupplementSequence", value)
            End Set
        End Property
        Public Overridable Property [IssueDate] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.IssueDate
            Get
                Return CDate(Getter("IssueDate"))
            End Get
            Set(value As Date)
                Setter("IssueDate", value)
            End Set
        End Property
        ''' <summary>
        ''' Stored as String, so values that are not plain numbers are kept exactly as given.
        ''' </summary>
        Public Overridable Property [PageNumber] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.PageNumber
            Get
                Return CStr(Getter("PageNumber"))
            End Get
            Set(value As String)
                Setter("PageNumber", value)
            End Set
        End Property
        Public Overridable Property [AlternateSubmissionNumber] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AlternateSubmissionNumber
            Get
                Return CStr(Getter("AlternateSubmissionNumber"))
            End Get
            Set(value As String)
                Setter("AlternateSubmissionNumber", value)
            End Set
        End Property
        ''' <summary>
        ''' Coded category with a string twin, following the same pattern as the status codes.
        ''' </summary>
        Public Overridable Property [CategoryCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.CategoryCode
            Get
                Return CType(Getter("CategoryCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("CategoryCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text view of CategoryCode, from Getter with the True argument.
        ''' </summary>
        Public Property [CategoryCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.CategoryCodeString
            Get
                Return CStr(Getter("CategoryCode", True))
            End Get
            Set(value As String)
                ' Looks up value in the current CategoryCode's List, so CategoryCode must be set
                ' before the string form can be assigned.
                Me.CategoryCode = Me.CategoryCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' Coded expertise level with a string twin.
        ''' </summary>
        Public Overridable Property [ExpertiseLevelCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExpertiseLevelCode
            Get
                Return CType(Getter("ExpertiseLevelCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ExpertiseLevelCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text view of ExpertiseLevelCode, from Getter with the True argument.
        ''' </summary>
        Public Property [ExpertiseLevelCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExpertiseLevelCodeString
            Get
                Return CStr(Getter("ExpertiseLevelCode", True))
            End Get
            Set(value As String)
                ' Same List lookup as the other string setters. It needs a non-Nothing
                ' ExpertiseLevelCode.
                Me.ExpertiseLevelCode = Me.ExpertiseLevelCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' Held as Integer. CInt raises OverflowException for stored values outside the Int32 range
        ''' and rounds fractions to the nearest even number, for example 2.5 becomes 2.
        ''' </summary>
        Public Overridable Property [LengthInMinutes] As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.LengthInMinutes
            Get
                Return CInt(Getter("LengthInMinutes"))
            End Get
            Set(value As Integer)
                Setter("LengthInMinutes", value)
            End Set
        End Property
        ''' <summary>
        ''' Plain String field. No length or content check is made at this level.
        ''' </summary>
        Public Overridable Property [Title] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.Title
            Get
                Return CStr(Getter("Title"))
            End Get
            Set(value As String)
                Setter("Title", value)
            End Set
        End Property
        Public Overridable Property [SubmissionDisclosureReceivedFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SubmissionDisclosureReceivedFlag
            Get
                Return CBool(Getter("SubmissionDisclosureReceivedFlag"))
            End Get
            Set(value As Boolean)
                Setter("SubmissionDisclosureReceivedFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' The three permission flags are separate fields. The class does not tie any of them to
        ''' the others.
        ''' </summary>
        Public Overridable Property [PermissionToRecordFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.PermissionToRecordFlag
            Get
                Return CBool(Getter("PermissionToRecordFlag"))
            End Get
            Set(value As Boolean)
                Setter("PermissionToRecordFlag", value)
            End Set
        End Property
        Public Overridable Property [PermissionToPublishFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.PermissionToPublishFlag
            Get
                Return CBool(Getter("PermissionToPublishFlag"))
            End Get
            Set(value As Boolean)
                Setter("PermissionToPublishFlag", value)
            End Set
        End Property
        Public Overridable Property [PermissionToPhotographFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.PermissionToPhotographFlag
            Get
                Return CBool(Getter("PermissionToPhotographFlag"))
            End Get
            Set(value As Boolean)
                Setter("PermissionToPhotographFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' Coded recommendation with a string twin.
        ''' </summary>
        Public Overridable Property [LeadReviewerRecommendationCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.LeadReviewerRecommendationCode
            Get
                Return CType(Getter("LeadReviewerRecommendationCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("LeadReviewerRecommendationCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text view of LeadReviewerRecommendationCode, from Getter with the True argument.
        ''' </summary>
        Public Property [LeadReviewerRecommendationCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.LeadReviewerRecommendationCodeString
            Get
                Return CStr(Getter("LeadReviewerRecommendationCode", True))
            End Get
            Set(value As String)
                ' Same List lookup pattern. LeadReviewerRecommendationCode must already hold a
                ' code object.
                Me.LeadReviewerRecommendationCode = Me.LeadReviewerRecommendationCode.List(value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property [EditorComments] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.EditorComments
            Get
                Return CStr(Getter("EditorComments"))
            End Get
            Set(value As String)
                Setter("EditorComments", value)
            End Set
        End Property
        Public Overridable Property [FinalistFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.FinalistFlag
            Get
                Return CBool(Getter("FinalistFlag"))
            End Get
            Set(value As Boolean)
                Setter("FinalistFlag", value)
            End Set
        End Property
        Public Overridable Property [AcceptedFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedFlag
            Get
                Return CBool(Getter("AcceptedFlag"))
            End Get
            Set(value As Boolean)
                Setter("AcceptedFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' The reviewer counts here and below are separate stored values. The class neither
        ''' computes them from AbstractSubmissionReviewers nor checks one against another, for
        ''' example completed reviews against accepted reviewers.
        ''' </summary>
        Public Overridable Property [MinNumberOfRequiredReviewers] As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.MinNumberOfRequiredReviewers
            Get
                Return CInt(Getter("MinNumberOfRequiredReviewers"))
            End Get
            Set(value As Integer)
                Setter("MinNumberOfRequiredReviewers", value)
            End Set
        End Property
        Public Overridable Property [NumberOfAcceptedReviewers] As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.NumberOfAcceptedReviewers
            Get
                Return CInt(Getter("NumberOfAcceptedReviewers"))
            End Get
            Set(value As Integer)
                Setter("NumberOfAcceptedReviewers", value)
            End Set
        End Property
        Public Overridable Property [NumberOfCompletedReviews] As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.NumberOfCompletedReviews
            Get
                Return CInt(Getter("NumberOfCompletedReviews"))
            End Get
            Set(value As Integer)
                Setter("NumberOfCompletedReviews", value)
            End Set
        End Property
        Public Overridable Property [RequiresStaffActionFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.RequiresStaffActionFlag
            Get
                Return CBool(Getter("RequiresStaffActionFlag"))
            End Get
            Set(value As Boolean)
                Setter("RequiresStaffActionFlag", value)
            End Set
        End Property
        Public Overridable Property [Comments] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(value As String)
                Setter("Comments", value)
            End Set
        End Property
        ''' <summary>
        ''' The workflow flags FinalReviewCompleted, Transferred and FinalDecision are independent
        ''' stored Booleans with no ordering enforced here.
        ''' </summary>
        Public Overridable Property [FinalReviewCompletedFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.FinalReviewCompletedFlag
            Get
                Return CBool(Getter("FinalReviewCompletedFlag"))
            End Get
            Set(value As Boolean)
                Setter("FinalReviewCompletedFlag", value)
            End Set
        End Property
        Public Overridable Property [TransferredFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.TransferredFlag
            Get
                Return CBool(Getter("TransferredFlag"))
            End Get
            Set(value As Boolean)
                Setter("TransferredFlag", value)
            End Set
        End Property
        Public Overridable Property [FinalDecisionFlag] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.FinalDecisionFlag
            Get
                Return CBool(Getter("FinalDecisionFlag"))
            End Get
            Set(value As Boolean)
                Setter("FinalDecisionFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' The audit fields have no setter in this class. Their values only arrive through the
        ''' underlying field store, never through these properties.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedOn] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property [AddedBy] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property [ChangedOn] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property [ChangedBy] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
        ''' <summary>
        ''' Read-only Int64. It is converted with CLng like the other keys and reads as 0 when
        ''' Getter returns Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property [ConcurrencyId] As Int64 Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property
        ''' <summary>
        ''' Related records are returned as interfaces. CType raises InvalidCastException if the
        ''' stored object does not implement the interface, and passes Nothing through. The
        ''' read-only properties down to AbstractSubmissionTopics follow this rule.
        ''' </summary>
        Public Overridable ReadOnly Property [AbstractCallSubmissionTypeInfo] As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractCallSubmissionTypeInfo
            Get
                Return CType(Getter("AbstractCallSubmissionTypeInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractCallSubmissionTypeProductLinkInfo] As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractCallSubmissionTypeProductLinkInfo
            Get
                Return CType(Getter("AbstractCallSubmissionTypeProductLinkInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink)
            End Get
        End Property
        Public Overridable ReadOnly Property [ProductInfo] As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property
        Public Overridable ReadOnly Property [SubscriptionIssueInfo] As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SubscriptionIssueInfo
            Get
                Return CType(Getter("SubscriptionIssueInfo"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
            End Get
        End Property
        ''' <summary>
        ''' Child collections have no setter. Callers change them through the returned collection
        ''' object rather than by replacing it.
        ''' </summary>
        Public Overridable ReadOnly Property [AbstractSubmissionActivities] As CALNENIX.API.AbstractInfo.IAbstractSubmissionActivities Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionActivities
            Get
                Return CType(Getter("AbstractSubmissionActivities"), CALNENIX.API.AbstractInfo.IAbstractSubmissionActivities)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionAuthors] As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionAuthors
            Get
                Return CType(Getter("AbstractSubmissionAuthors"), CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionFiles] As CALNENIX.API.AbstractInfo.IAbstractSubmissionFiles Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionFiles
            Get
                Return CType(Getter("AbstractSubmissionFiles"), CALNENIX.API.AbstractInfo.IAbstractSubmissionFiles)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionKeywords] As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionKeywords
            Get
                Return CType(Getter("AbstractSubmissionKeywords"), CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionProductLinks] As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionProductLinks
            Get
                Return CType(Getter("AbstractSubmissionProductLinks"), CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionRequirements] As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionRequirements
            Get
                Return CType(Getter("AbstractSubmissionRequirements"), CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionReviewers] As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionReviewers
            Get
                Return CType(Getter("AbstractSubmissionReviewers"), CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionTextBlocks] As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlocks Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionTextBlocks
            Get
                Return CType(Getter("AbstractSubmissionTextBlocks"), CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlocks)
            End Get
        End Property
        Public Overridable ReadOnly Property [AbstractSubmissionTopics] As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopics Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionTopics
            Get
                Return CType(Getter("AbstractSubmissionTopics"), CALNENIX.API.AbstractInfo.IAbstractSubmissionTopics)
            End Get
        End Property

        ''' <summary>
        ''' Placed apart from the other child collections but read the same way, as a cast of the
        ''' Getter result.
        ''' </summary>
        Public Overridable ReadOnly Property [AbstractSubmissionDisclosures] As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionDisclosures
            Get
                Return CType(Getter("AbstractSubmissionDisclosures"), CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures)
            End Get
        End Property
        ''' <summary>
        ''' Internal status, kept separate from ExternalStatusCode so the two can hold different
        ''' codes at the same time.
        ''' </summary>
        Public Overridable Property [InternalStatusCode] As ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.InternalStatusCode
            Get
                Return CType(Getter("InternalStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("InternalStatusCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Text view of InternalStatusCode, from Getter with the True argument.
        ''' </summary>
        Public Property [InternalStatusCodeString] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.InternalStatusCodeString
            Get
                Return CStr(Getter("InternalStatusCode", True))
            End Get
            Set(value As String)
                ' Same List lookup as the other string setters. It needs a non-Nothing
                ' InternalStatusCode.
                Me.InternalStatusCode = Me.InternalStatusCode.List(value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' The status dates are plain stored fields. Setting ExternalStatusCode or
        ''' InternalStatusCode does not change them, so callers set both the code and its date.
        ''' </summary>
        Public Overridable Property [ExternalStatusDate] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.ExternalStatusDate
            Get
                Return CDate(Getter("ExternalStatusDate"))
            End Get
            Set(value As Date)
                Setter("ExternalStatusDate", value)
            End Set
        End Property
        Public Overridable Property [InternalStatusDate] As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.InternalStatusDate
            Get
                Return CDate(Getter("InternalStatusDate"))
            End Get
            Set(value As Date)
                Setter("InternalStatusDate", value)
            End Set
        End Property
        ''' <summary>
        ''' Second call-submission-type link, read from its own field, so it can differ from
        ''' AbstractCallSubmissionTypeInfo when the accepted type differs from the submitted one.
        ''' </summary>
        Public Overridable ReadOnly Property [AcceptedAbstractCallSubmissionTypeInfo] As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AcceptedAbstractCallSubmissionTypeInfo
            Get
                Return CType(Getter("AcceptedAbstractCallSubmissionTypeInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
            End Get
        End Property
        ''' <summary>
        ''' Plain String, not ICode, so there is no string twin and no List lookup for this field.
        ''' </summary>
        Public Overridable Property [PrimaryTopicCode] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.PrimaryTopicCode
            Get
                Return CStr(Getter("PrimaryTopicCode"))
            End Get
            Set(value As String)
                Setter("PrimaryTopicCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes the Friend field instead of Getter and Setter. Its value is therefore
        ''' not part of the stored record fields and is absent from PropertyNames.
        ''' </summary>
        Public Overridable Property [EventStatusCode] As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.EventStatusCode
            Get
                Return _EventStatusCode
            End Get
            Set(value As String)
                _EventStatusCode = value
            End Set
        End Property
        ''' <summary>
        ''' Stored count, converted with CInt like the other reviewer counts. It is independent of
        ''' the actual reviewer collection.
        ''' </summary>
        Public Overridable Property [NumberOfInvitedReviewers] As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.NumberOfInvitedReviewers
            Get
                Return CInt(Getter("NumberOfInvitedReviewers"))
            End Get
            Set(value As Integer)
                Setter("NumberOfInvitedReviewers", value)
            End Set
        End Property

        ''' <summary>
        ''' Backed by a Friend field, not the field store. Nothing in this class reads it, so its
        ''' effect depends on code that overrides DeleteServerSideSubmissionFile or
        ''' FileNamesToDelete.
        ''' </summary>
        Public Overridable Property [IsSubmissionFileDeleteRequired] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.IsSubmissionFileDeleteRequired
            Get
                Return _IsSubmissionFileDeleteRequired
            End Get
            Set(value As Boolean)
                _IsSubmissionFileDeleteRequired = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only collection, cast from the Getter result like the other child collections.
        ''' </summary>
        Public Overridable ReadOnly Property [AbstractSubmissionRevisionStatusList] As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatuses Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.AbstractSubmissionRevisionStatusList
            Get
                Return CType(Getter("AbstractSubmissionRevisionStatusList"), CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatuses)
            End Get
        End Property

        ''' <summary>
        ''' Stored Decimal converted with CDec. It is not computed here from review scores, and
        ''' reads as 0 when Getter returns Nothing.
        ''' </summary>
        Public Overridable Property [SubmissionAverageScore] As Decimal Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.SubmissionAverageScore
            Get
                Return CDec(Getter("SubmissionAverageScore"))
            End Get
            Set(value As Decimal)
                Setter("SubmissionAverageScore", value)
            End Set
        End Property
        ''' <summary>
        ''' Returns the Friend field directly, so the value is whatever assembly code last assigned,
        ''' or False if nothing has.
        ''' </summary>
        Public Overridable ReadOnly Property [CanEditSubmission] As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.CanEditSubmission
            Get
                Return _CanEditSubmission
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Throws NotImplementedException at this level. A subclass must override it before the
        ''' interface member can be called without an exception.
        ''' </summary>
        Public Overridable Function DeleteServerSideSubmissionFile() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.DeleteServerSideSubmissionFile
            Throw New System.NotImplementedException(" DeleteServerSideSubmissionFile is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Throws NotImplementedException until a subclass overrides it, so calling it on this
        ''' class always fails.
        ''' </summary>
        Public Overridable Function IsSubmissionAllowed() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.IsSubmissionAllowed
            Throw New System.NotImplementedException(" IsSubmissionAllowed is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The two customer identifiers are not checked or used here. The method throws
        ''' NotImplementedException until a subclass overrides it.
        ''' </summary>
        Public Overridable Function IsPrimaryAuthorAllowToSubmit(MasterCustomerId As String, SubCustomerId As Integer) As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.IsPrimaryAuthorAllowToSubmit
            Throw New System.NotImplementedException(" IsPrimaryAuthorAllowToSubmit is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Throws NotImplementedException at this level. This Sub and
        ''' IsSubmissionFileDeleteRequired only work together once a subclass provides the logic.
        ''' </summary>
        Public Overridable Sub FileNamesToDelete(ByVal FileName As String) Implements CALNENIX.API.AbstractInfo.IAbstractSubmission.FileNamesToDelete
            Throw New System.NotImplementedException(" FileNamesToDelete is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
#Region " Business Object Property Descriptors "
        ''' <summary>
        ''' Returns a property descriptor collection that contains all of the property definitions for this type... essentially a property generator.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Returned sorted into the fixed order given by PropertyNames.
            Dim Result As PropertyDescriptorCollection
            ' VB array bounds are upper indices, so (50) gives 51 slots, 0 through 50. Adding a
            ' name means raising this bound and appending at the next index, or an
            ' IndexOutOfRangeException follows.
            Dim PropertyNames(50) As String
            ' One-element attribute array passed as the filter to GetProperties.
            Dim Attributes(0) As System.Attribute

            ' The order of these names fixes the order of the stored field properties in the
            ' result. The String twins, navigation properties and Friend-backed properties are not
            ' in this list.
            PropertyNames(0) = "AbstractSubmissionId"
            PropertyNames(1) = "OrganizationId"
            PropertyNames(2) = "OrganizationUnitId"
            PropertyNames(3) = "AbstractCallCode"
            PropertyNames(4) = "SubmissionTypeCode"
            PropertyNames(5) = "AbstractRelatedSubmissionId"
            PropertyNames(6) = "SubmissionDate"
            PropertyNames(7) = "ExternalStatusCode"
            PropertyNames(8) = "ExternalStatusReasonCode"
            PropertyNames(9) = "AcceptedAsSubmissionTypeCode"
            PropertyNames(10) = "ConsiderForOtherTypeFlag"
            PropertyNames(11) = "AcceptedForProductId"
            PropertyNames(12) = "AcceptedForParentProduct"
            PropertyNames(13) = "AcceptedForProductCode"
            PropertyNames(14) = "AcceptedForProductSubsystem"
            PropertyNames(15) = "IssueSequence"
            PropertyNames(16) = "SupplementSequence"
            PropertyNames(17) = "IssueDate"
            PropertyNames(18) = "PageNumber"
            PropertyNames(19) = "AlternateSubmissionNumber"
            PropertyNames(20) = "CategoryCode"
            PropertyNames(21) = "ExpertiseLevelCode"
            PropertyNames(22) = "LengthInMinutes"
            PropertyNames(23) = "Title"
            PropertyNames(24) = "SubmissionDisclosureReceivedFlag"
            PropertyNames(25) = "PermissionToRecordFlag"
            PropertyNames(26) = "PermissionToPublishFlag"
            PropertyNames(27) = "PermissionToPhotographFlag"
            PropertyNames(28) = "LeadReviewerRecommendationCode"
            PropertyNames(29) = "EditorComments"
            PropertyNames(30) = "FinalistFlag"
            PropertyNames(31) = "AcceptedFlag"
            PropertyNames(32) = "MinNumberOfRequiredReviewers"
            PropertyNames(33) = "NumberOfAcceptedReviewers"
            PropertyNames(34) = "NumberOfCompletedReviews"
            PropertyNames(35) = "RequiresStaffActionFlag"
            PropertyNames(36) = "Comments"
            PropertyNames(37) = "FinalReviewCompletedFlag"
            PropertyNames(38) = "TransferredFlag"
            PropertyNames(39) = "FinalDecisionFlag"
            PropertyNames(40) = "AddedOn"
            PropertyNames(41) = "AddedBy"
            PropertyNames(42) = "ChangedOn"
            PropertyNames(43) = "ChangedBy"
            PropertyNames(44) = "ConcurrencyId"
            PropertyNames(45) = "InternalStatusCode"
            PropertyNames(46) = "ExternalStatusDate"
            PropertyNames(47) = "InternalStatusDate"
            PropertyNames(48) = "PrimaryTopicCode"
            PropertyNames(49) = "NumberOfInvitedReviewers"
            ' Last slot, matching the upper bound of 50 declared above.
            PropertyNames(50) = "SubmissionAverageScore"

            ' Asks for properties marked Bindable(True), so GetProperties is given the bindable
            ' filter.
            Attributes(0) = New BindableAttribute(True)
            ' Resolves the concrete API type registered for IAbstractSubmission and gets its
            ' properties through the shared TypeCache, filtered by the attribute array.
            Result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)), Attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection, hence the reassignment.
            ' Names in the array come first in array order. Any other property that passed the
            ' filter follows in the collection's default, usually alphabetical, order.
            Result = Result.Sort(PropertyNames)
            Return Result

        End Function
#End Region

    End Class

End Namespace
