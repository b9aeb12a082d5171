' Represents one reviewer's assignment to an abstract submission as a serializable business
' object. Almost every property reads and writes through the base class's Getter and Setter, keyed
' by the field name as a string. Code-typed fields are paired with string companions that resolve
' text through the current code object's list. Related records and child collections are exposed
' read-only under their own names. EventStatusCode is the exception: it is held in a plain field
' on the instance. PropertyDescriptors gives data binding a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
<Serializable, ComponentModel.Description("Abstract Submission Reviewer")> Public Class AbstractSubmissionReviewer
    Inherits BusinessObject
    Implements IAbstractSubmissionReviewer


    ''' <summary>
    ''' Each constructor only forwards to BusinessObject, so any per-instance setup lives in the
    ''' base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' A container with no row: Nothing goes to the base in place of a DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        ' Binds the object to an existing DataRow, which the base uses when it is later asked for
        ' field values.
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        ' Builds the object from a schema alone, with no container or row.
        MyBase.New(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' This is the signature the runtime serializer calls when it rebuilds a Serializable
        ' object, so removing it would break deserialization of stored or remoted instances.
        MyBase.New(info, context)
    End Sub

    ''' <summary> Type of the object container </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Names the plural collection class that holds items of this type.
            Return GetType(AbstractSubmissionReviewers)
        End Get
    End Property

    Public Overridable Property AbstractSubmissionReviewerId As Long Implements IAbstractSubmissionReviewer.AbstractSubmissionReviewerId
        Get
            ' Keys such as "AbstractSubmissionReviewerId" must match the names in the Sorted array
            ' of PropertyDescriptors. If Getter yields Nothing, VB's CType turns it into 0 for
            ' Long, False for Boolean and the default for Date, so value-typed reads do not throw
            ' on Nothing.
            Return CType(Getter("AbstractSubmissionReviewerId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("AbstractSubmissionReviewerId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Links the assignment to its parent submission; AbstractSubmissionInfo below exposes that
    ''' submission as an object.
    ''' </summary>
    Public Overridable Property AbstractSubmissionId As Long Implements IAbstractSubmissionReviewer.AbstractSubmissionId
        Get
            Return CType(Getter("AbstractSubmissionId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("AbstractSubmissionId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Together with the board id below, this ties the assignment to a reviewer slot on a review
    ''' board for the submission type.
    ''' </summary>
    Public Overridable Property AbstractCallSubmissionTypeReviewerId As Long Implements IAbstractSubmissionReviewer.AbstractCallSubmissionTypeReviewerId
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewerId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("AbstractCallSubmissionTypeReviewerId", Value)
        End Set
    End Property

    Public Overridable Property AbstractCallSubmissionTypeReviewBoardId As Long Implements IAbstractSubmissionReviewer.AbstractCallSubmissionTypeReviewBoardId
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewBoardId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("AbstractCallSubmissionTypeReviewBoardId", Value)
        End Set
    End Property

    ''' <summary>
    ''' The reviewer is identified by a pair, MasterCustomerId plus SubCustomerId, which
    ''' CustomerInfo exposes as one object.
    ''' </summary>
    Public Overridable Property MasterCustomerId As String Implements IAbstractSubmissionReviewer.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements IAbstractSubmissionReviewer.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property AssignmentDate As Date Implements IAbstractSubmissionReviewer.AssignmentDate
        Get
            Return CType(Getter("AssignmentDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            Setter("AssignmentDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the code object itself; AssignmentStatusCodeString below is its text form.
    ''' </summary>
    Public Overridable Property AssignmentStatusCode As CALNENIX.API.Core.ICode Implements IAbstractSubmissionReviewer.AssignmentStatusCode
        Get
            Return CType(Getter("AssignmentStatusCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AssignmentStatusCode", Value)
        End Set
    End Property

    Public Property AssignmentStatusCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer.AssignmentStatusCodeString
        Get
            ' Getter is called with a second argument of True and the result is cast to String,
            ' unlike the ICode property above, which calls it without that argument.
            Return CType(Getter("AssignmentStatusCode", True), System.String)
        End Get
        Set(ByVal Value As String)
            ' Setting the text looks the value up in the list of the code object that is already
            ' assigned and converts the match back to a code object. So AssignmentStatusCode must
            ' already hold a code object before this setter runs, or the call has nothing to reach
            ' the list through.
            AssignmentStatusCode = AssignmentStatusCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property AssignmentStatusDate As Date Implements IAbstractSubmissionReviewer.AssignmentStatusDate
        Get
            Return CType(Getter("AssignmentStatusDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            Setter("AssignmentStatusDate", Value)
        End Set
    End Property

    Public Overridable Property AssignmentStatusReasonCode As CALNENIX.API.Core.ICode Implements IAbstractSubmissionReviewer.AssignmentStatusReasonCode
        Get
            Return CType(Getter("AssignmentStatusReasonCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AssignmentStatusReasonCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike AssignmentStatusCodeString, this companion implements no interface member and is not
    ''' Overridable, so callers that hold only the interface cannot reach it.
    ''' </summary>
    Public Property AssignmentStatusReasonCodeString As String
        Get
            Return CType(Getter("AssignmentStatusReasonCode", True), System.String)
        End Get
        Set(ByVal Value As String)
            ' Same lookup as AssignmentStatusCodeString: the current AssignmentStatusReasonCode
            ' supplies the list that Value is resolved against.
            AssignmentStatusReasonCode = AssignmentStatusReasonCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ReviewerRoleCode As CALNENIX.API.Core.ICode Implements IAbstractSubmissionReviewer.ReviewerRoleCode
        Get
            Return CType(Getter("ReviewerRoleCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ReviewerRoleCode", Value)
        End Set
    End Property

    ''' <remarks> Provides access to the string value of the code object.</remarks>
    Public Property ReviewerRoleCodeString As String
        Get
            Return CType(Getter("ReviewerRoleCode", True), System.String)
        End Get
        Set(ByVal Value As String)
            ' Resolves Value through the list of the ReviewerRoleCode already assigned, then
            ' stores the result through the ReviewerRoleCode setter.
            ReviewerRoleCode = ReviewerRoleCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property Comments As String Implements IAbstractSubmissionReviewer.Comments
        Get
            Return CType(Getter("Comments"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedOn, AddedBy, ChangedOn and ChangedBy have no setter here, so this
    ''' class never writes them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IAbstractSubmissionReviewer.AddedOn
        Get
            Return CType(Getter("AddedOn"), System.DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements IAbstractSubmissionReviewer.AddedBy
        Get
            Return CType(Getter("AddedBy"), System.String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IAbstractSubmissionReviewer.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), System.DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractSubmissionReviewer.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), System.String)
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; the value is only read from the backing store and never assigned by this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractSubmissionReviewer.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), System.Int64)
        End Get
    End Property

    ''' <summary>
    ''' Related records and child collections are fetched through Getter under the property's own
    ''' name. None of them appears in the Sorted list of PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractSubmissionInfo As CALNENIX.API.AbstractInfo.IAbstractSubmission Implements IAbstractSubmissionReviewer.AbstractSubmissionInfo
        Get
            Return CType(Getter("AbstractSubmissionInfo"), CALNENIX.API.AbstractInfo.IAbstractSubmission)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewBoardInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard Implements IAbstractSubmissionReviewer.AbstractCallSubmissionTypeReviewBoardInfo
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewBoardInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewerInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer Implements IAbstractSubmissionReviewer.AbstractCallSubmissionTypeReviewerInfo
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewerInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements IAbstractSubmissionReviewer.CustomerInfo
        Get
            Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewBoardMemberInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember Implements IAbstractSubmissionReviewer.AbstractCallSubmissionTypeReviewBoardMemberInfo
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewBoardMemberInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember)
        End Get
    End Property

    ''' <summary>
    ''' Returns the child collection of evaluations for this assignment, cast to its interface type.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractSubmissionReviewerEvaluations As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations Implements IAbstractSubmissionReviewer.AbstractSubmissionReviewerEvaluations
        Get
            Return CType(Getter("AbstractSubmissionReviewerEvaluations"), CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractSubmissionScorings As CALNENIX.API.AbstractInfo.IAbstractSubmissionScorings Implements IAbstractSubmissionReviewer.AbstractSubmissionScorings
        Get
            Return CType(Getter("AbstractSubmissionScorings"), CALNENIX.API.AbstractInfo.IAbstractSubmissionScorings)
        End Get
    End Property

    ''' <summary>
    ''' Like the other scalar fields, this is listed in the Sorted array, so it keeps its place
    ''' among the bound columns.
    ''' </summary>
    Public Overridable Property LeadReviewerFlag As Boolean Implements IAbstractSubmissionReviewer.LeadReviewerFlag
        Get
            Return CType(Getter("LeadReviewerFlag"), System.Boolean)
        End Get
        Set(ByVal Value As System.Boolean)
            Setter("LeadReviewerFlag", Value)
        End Set
    End Property

    Public Overridable Property ReviewCycle As Integer Implements IAbstractSubmissionReviewer.ReviewCycle
        Get
            Return CType(Getter("ReviewCycle"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            Setter("ReviewCycle", Value)
        End Set
    End Property

    Public Overridable Property ReviewDueDate As Date Implements IAbstractSubmissionReviewer.ReviewDueDate
        Get
            Return CType(Getter("ReviewDueDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            Setter("ReviewDueDate", Value)
        End Set
    End Property

    Public Overridable Property ReviewReceivedDate As Date Implements IAbstractSubmissionReviewer.ReviewReceivedDate
        Get
            Return CType(Getter("ReviewReceivedDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            Setter("ReviewReceivedDate", Value)
        End Set
    End Property

    Public Overridable Property CommentsFromReviewer As String Implements IAbstractSubmissionReviewer.CommentsFromReviewer
        Get
            Return CType(Getter("CommentsFromReviewer"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("CommentsFromReviewer", Value)
        End Set
    End Property

    Public Overridable Property CommentsToReviewer As String Implements IAbstractSubmissionReviewer.CommentsToReviewer
        Get
            Return CType(Getter("CommentsToReviewer"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("CommentsToReviewer", Value)
        End Set
    End Property

    ''' <summary>
    ''' Friend lets other code in the same assembly set the field directly, bypassing the property.
    ''' It starts as an empty string, not Nothing.
    ''' </summary>
    Friend _EventStatusCode As System.String = String.Empty

    Public Overridable Property EventStatusCode As String Implements IAbstractSubmissionReviewer.EventStatusCode
        Get
            ' Reads the local field instead of calling Getter, so the value exists only on this
            ' instance and is not among the fields handled by the base class.
            Return _EventStatusCode
        End Get
        Set(ByVal Value As System.String)
            _EventStatusCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever Decimal it is given; this class does not compute the average from
    ''' AbstractSubmissionScorings.
    ''' </summary>
    Public Overridable Property ReviewerAverageScore As Decimal Implements IAbstractSubmissionReviewer.ReviewerAverageScore
        Get
            Return CType(Getter("ReviewerAverageScore"), System.Decimal)
        End Get
        Set(ByVal Value As System.Decimal)
            Setter("ReviewerAverageScore", Value)
        End Set
    End Property

    ''' <summary>
    ''' Employer identity has no setter, so it can only be read here.
    ''' </summary>
    Public Overridable ReadOnly Property EmployerMasterCustomerId As String Implements IAbstractSubmissionReviewer.EmployerMasterCustomerId
        Get
            Return CType(Getter("EmployerMasterCustomerId"), System.String)
        End Get
    End Property

    Public Overridable ReadOnly Property EmployerSubCustomerId As Integer Implements IAbstractSubmissionReviewer.EmployerSubCustomerId
        Get
            Return CType(Getter("EmployerSubCustomerId"), System.Int32)
        End Get
    End Property

    ''' <summary>
    ''' Shared Shadows hides the base class's PropertyDescriptors, so the result depends on the
    ''' static type the call is made through. Only properties marked Bindable(True) survive the
    ''' filter. They are read from the API type that App maps to IAbstractSubmissionReviewer, not
    ''' necessarily from this class.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim Filter() As Attribute = {New ComponentModel.BindableAttribute(True)}
        Dim Collection As ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAbstractSubmissionReviewer)), Filter)
        ' PropertyDescriptorCollection.Sort puts the named properties first, in this order,
        ' followed by the rest in the collection's default order. For example,
        ' ReviewerAverageScore comes just before EmployerMasterCustomerId, and a bindable property
        ' that is not listed, such as a string companion, falls after EmployerSubCustomerId. A
        ' name with no matching descriptor has no effect.
        Dim Sorted() As String = {"AbstractSubmissionReviewerId", "AbstractSubmissionId", "AbstractCallSubmissionTypeReviewerId", "AbstractCallSubmissionTypeReviewBoardId", "MasterCustomerId", "SubCustomerId", "AssignmentDate", "AssignmentStatusCode", "AssignmentStatusDate", "AssignmentStatusReasonCode", "ReviewerRoleCode", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId", "LeadReviewerFlag", "ReviewCycle", "ReviewDueDate", "ReviewReceivedDate", "CommentsFromReviewer", "CommentsToReviewer", "ReviewerAverageScore", "EmployerMasterCustomerId", "EmployerSubCustomerId"}
        ' Sort returns a new collection and leaves the filtered one unchanged, so the sorted
        ' result must be the one returned.
        Return Collection.Sort(Sorted)

    End Function

End Class
End Namespace
