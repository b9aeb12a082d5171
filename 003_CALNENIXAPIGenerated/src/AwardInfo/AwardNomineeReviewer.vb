' Models one reviewer's assignment to an award nominee: the award, nominee and reviewer keys,
' review status and stage codes, dates, scores and comments. It is a BusinessObject held in an
' AwardNomineeReviewers collection. Most properties read and write named fields through the
' inherited Getter and Setter. A few display values come instead from Friend fields that this
' class never assigns, so they hold their defaults until code in the same assembly sets them. The
' shared PropertyDescriptors method gives data binding the bindable properties in a fixed column
' order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports System.ComponentModel

Namespace AwardInfo


<Serializable()>
<Description("Award Nominee Reviewer")>
Public Class AwardNomineeReviewer
Inherits BusinessObject
Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer

''' <summary>
''' With no arguments the base class's parameterless constructor runs implicitly, so no container,
''' row or schema is attached.
''' </summary>
Public Sub New()
End Sub

''' <summary>
''' The container, row and schema overloads only pass their arguments to BusinessObject, which
''' decides how each one seeds the object's state.
''' </summary>
Public Sub New(ByVal Container As IBusinessObjectCollection)
MyBase.New(Container)
End Sub

Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
MyBase.New(Container, Row)
End Sub

Public Sub New(ByVal Schema As ISchema)
MyBase.New(Schema)
End Sub

''' <summary>
''' Deserialization constructor, used with the Serializable attribute; the base class restores state
''' from the SerializationInfo.
''' </summary>
Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
MyBase.New(info, context)
End Sub

''' <summary>
''' Names AwardNomineeReviewers as the collection type that holds instances of this object.
''' </summary>
Public Overrides ReadOnly Property ContainerType As System.Type
Get
    Return GetType(AwardNomineeReviewers)
End Get
End Property

''' <summary>
''' OrganizationId and OrganizationUnitId do not implement interface members, so callers holding
''' only an IAwardNomineeReviewer cannot reach them.
''' </summary>
Public Overridable Property OrganizationId As String
    Get
        Return Me.Getter(Of String)("OrganizationId")
    End Get
    Set(Value As String)
        Me.Setter("OrganizationId", Value)
    End Set
End Property

Public Overridable Property OrganizationUnitId As String
    Get
        Return Me.Getter(Of String)("OrganizationUnitId")
    End Get
    Set(Value As String)
        Me.Setter("OrganizationUnitId", Value)
    End Set
End Property

''' <summary>
''' These four Long keys link the row to its award, nominee and reviewer; the setters just store
''' whatever value is given.
''' </summary>
Public Overridable Property AwardNomineeReviewerId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardNomineeReviewerId
    Get
        Return Me.Getter(Of Long)("AwardNomineeReviewerId")
    End Get
    Set(Value As Long)
        Me.Setter("AwardNomineeReviewerId", Value)
    End Set
End Property

Public Overridable Property AwardId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardId
    Get
        Return Me.Getter(Of Long)("AwardId")
    End Get
    Set(Value As Long)
        Me.Setter("AwardId", Value)
    End Set
End Property

Public Overridable Property AwardNomineeId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardNomineeId
    Get
        Return Me.Getter(Of Long)("AwardNomineeId")
    End Get
    Set(Value As Long)
        Me.Setter("AwardNomineeId", Value)
    End Set
End Property

Public Overridable Property AwardReviewerId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardReviewerId
    Get
        Return Me.Getter(Of Long)("AwardReviewerId")
    End Get
    Set(Value As Long)
        Me.Setter("AwardReviewerId", Value)
    End Set
End Property

''' <summary>
''' The status is held as an ICode object, and ReviewStatusCodeString below exposes the same field
''' as text.
''' </summary>
Public Overridable Property ReviewStatusCode As ICode Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewStatusCode
    Get
        Return Me.Getter(Of ICode)("ReviewStatusCode")
    End Get
    Set(Value As ICode)
        Me.Setter("ReviewStatusCode", Value)
    End Set
End Property
    
    Public Property ReviewStatusCodeString As String Implements IAwardNomineeReviewer.ReviewStatusCodeString
        Get
            ' Reads the same "ReviewStatusCode" field as the ICode property above, through the
            ' two-argument Getter overload, and returns it as a String.
            Return Me.Getter(Of String)("ReviewStatusCode", True)
        End Get
        Set(value As String)
            ' The lookup goes through the current code object's List, so ReviewStatusCode must
            ' already return an object; if it is Nothing this line throws NullReferenceException.
            Me.ReviewStatusCode = Me.ReviewStatusCode.List(value).ToCodeObject
        End Set
    End Property
    
Public Overridable Property ReviewStageCode As ICode Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewStageCode
    Get
        Return Me.Getter(Of ICode)("ReviewStageCode")
    End Get
    Set(Value As ICode)
        Me.Setter("ReviewStageCode", Value)
    End Set
End Property
    
    Public Property ReviewStageCodeString As String Implements IAwardNomineeReviewer.ReviewStageCodeString
        Get
            Return Me.Getter(Of String)("ReviewStageCode", True)
        End Get
        Set(value As String)
            ' Same precondition as the status setter: ReviewStageCode must be non-Nothing, because
            ' its List resolves the text to a new code object.
            Me.ReviewStageCode = Me.ReviewStageCode.List(value).ToCodeObject
        End Set
    End Property
    
''' <summary>
''' Date is a value type, so an unset date comes back as whatever the Getter yields for Date, never
''' Nothing.
''' </summary>
Public Overridable Property AssignedDate As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AssignedDate
    Get
        Return Me.Getter(Of Date)("AssignedDate")
    End Get
    Set(Value As Date)
        Me.Setter("AssignedDate", Value)
    End Set
End Property

Public Overridable Property ReviewDate As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewDate
    Get
        Return Me.Getter(Of Date)("ReviewDate")
    End Get
    Set(Value As Date)
        Me.Setter("ReviewDate", Value)
    End Set
End Property

Public Overridable Property Score As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.Score
    Get
        Return Me.Getter(Of Integer)("Score")
    End Get
    Set(Value As Integer)
        Me.Setter("Score", Value)
    End Set
End Property

''' <summary>
''' AverageScore and MedianScore are stored values that are read and written as given; nothing here
''' derives them from Score or from the scorings.
''' </summary>
Public Overridable Property AverageScore As Decimal Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AverageScore
    Get
        Return Me.Getter(Of Decimal)("AverageScore")
    End Get
    Set(Value As Decimal)
        Me.Setter("AverageScore", Value)
    End Set
End Property

Public Overridable Property MedianScore As Decimal Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.MedianScore
    Get
        Return Me.Getter(Of Decimal)("MedianScore")
    End Get
    Set(Value As Decimal)
        Me.Setter("MedianScore", Value)
    End Set
End Property

Public Overridable Property ReviewDueDate As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewDueDate
    Get
        Return Me.Getter(Of Date)("ReviewDueDate")
    End Get
    Set(Value As Date)
        Me.Setter("ReviewDueDate", Value)
    End Set
End Property

Public Overridable Property Comments As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.Comments
    Get
        Return Me.Getter(Of String)("Comments")
    End Get
    Set(Value As String)
        Me.Setter("Comments", Value)
    End Set
End Property

''' <summary>
''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so their values
''' only come from the object's stored data.
''' </summary>
Public Overridable ReadOnly Property AddedBy As String
    Get
        Return Me.Getter(Of String)("AddedBy")
    End Get
    
End Property

Public Overridable ReadOnly Property AddedOn As Date
    Get
        Return Me.Getter(Of Date)("AddedOn")
    End Get
    
End Property

Public Overridable ReadOnly Property ChangedBy As String
    Get
        Return Me.Getter(Of String)("ChangedBy")
    End Get
    
End Property

Public Overridable ReadOnly Property ChangedOn As Date
    Get
        Return Me.Getter(Of Date)("ChangedOn")
    End Get
    
End Property

''' <summary>
''' ConcurrencyId is read-only here, so callers cannot change it through this class.
''' </summary>
Public Overridable ReadOnly Property ConcurrencyId As Long
    Get
        Return Me.Getter(Of Long)("ConcurrencyId")
    End Get
    
End Property

''' <summary>
''' MasterCustomerId and SubCustomerId are writable but are not interface members, unlike the
''' read-only EmployerMasterCustomerId and EmployerSubCustomerId.
''' </summary>
Public Overridable Property MasterCustomerId As String
    Get
        Return Me.Getter(Of String)("MasterCustomerId")
    End Get
    Set(Value As String)
        Me.Setter("MasterCustomerId", Value)
    End Set
End Property

Public Overridable Property SubCustomerId As Integer
    Get
        Return Me.Getter(Of Integer)("SubCustomerId")
    End Get
    Set(Value As Integer)
        Me.Setter("SubCustomerId", Value)
    End Set
End Property

''' <summary>
''' Related objects such as the reviewer customer, the review process, the scorings and questions
''' are read by name with no setters, so callers cannot replace them through this class.
''' </summary>
Public Overridable ReadOnly Property Reviewer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.Reviewer
    Get
        Return Me.Getter(Of CALNENIX.API.CustomerInfo.ICustomer)("Reviewer")
    End Get
    
End Property

Public Overridable ReadOnly Property ReviewerLastFirstName As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewerLastFirstName
    Get
        ' Returns the Friend backing field rather than a Getter value, so the result is
        ' String.Empty until assembly code assigns it.
        Return Me._ReviewerLastFirstName
    End Get
    
End Property

Public Overridable ReadOnly Property ReviewerLabelName As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewerLabelName
    Get
        Return Me._ReviewerLabelName
    End Get
    
End Property

Public Overridable ReadOnly Property Employer As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.Employer
    Get
        Return Me._Employer
    End Get
    
End Property

Public Overridable ReadOnly Property AwardReviewProcess As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardReviewProcess
    Get
        Return Me.Getter(Of CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)("AwardReviewProcess")
    End Get
    
End Property

Public Overridable ReadOnly Property ViewDetails As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ViewDetails
    Get
        Return Me._ViewDetails
    End Get
    
End Property

Public Overridable ReadOnly Property FormattedReviewerScoring As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.FormattedReviewerScoring
    Get
        Return Me._FormattedReviewerScoring
    End Get
    
End Property

Public Overridable ReadOnly Property ReviewerScorings As CALNENIX.API.AwardInfo.IAwardReviewerScorings Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewerScorings
    Get
        Return Me.Getter(Of CALNENIX.API.AwardInfo.IAwardReviewerScorings)("ReviewerScorings")
    End Get
    
End Property

Public Overridable ReadOnly Property ReviewerQuestions As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.ReviewerQuestions
    Get
        Return Me.Getter(Of CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)("ReviewerQuestions")
    End Get
    
End Property

Public Overridable ReadOnly Property RequiredResponsesProvidedFlag As Boolean Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.RequiredResponsesProvidedFlag
    Get
        ' Backed by a Friend Boolean that is never set here, so it reads False until assembly code
        ' assigns it.
        Return Me._RequiredResponsesProvidedFlag
    End Get
    
End Property

Public Overridable ReadOnly Property AwardNomineeInfo As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.AwardNomineeInfo
    Get
        Return Me.Getter(Of CALNENIX.API.AwardInfo.IAwardNominee)("AwardNomineeInfo")
    End Get
    
End Property

Public Overridable ReadOnly Property NominationReviewers As CALNENIX.API.AwardInfo.IAwardNominationReviewers Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.NominationReviewers
    Get
        Return Me.Getter(Of CALNENIX.API.AwardInfo.IAwardNominationReviewers)("NominationReviewers")
    End Get
    
End Property

''' <summary>
''' The employer customer keys are exposed read-only, separate from the writable MasterCustomerId
''' and SubCustomerId pair.
''' </summary>
Public Overridable ReadOnly Property EmployerMasterCustomerId As String Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.EmployerMasterCustomerId
    Get
        Return Me.Getter(Of String)("EmployerMasterCustomerId")
    End Get
    
End Property

Public Overridable ReadOnly Property EmployerSubCustomerId As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewer.EmployerSubCustomerId
    Get
        Return Me.Getter(Of Integer)("EmployerSubCustomerId")
    End Get
    
End Property

    Public Overridable Function CalculateAverageScore() As Double Implements IAwardNomineeReviewer.CalculateAverageScore
        ' Every call throws NotImplementedException unless a derived class overrides the method;
        ' the same holds for the median and total methods below.
        Throw New NotImplementedException(" CalculateAverageScore is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    
    Public Overridable Function CalculateMedianScore() As Double Implements IAwardNomineeReviewer.CalculateMedianScore
        Throw New NotImplementedException(" CalculateMedianScore is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    
    Public Overridable Function CalculateTotalScore() As Double Implements IAwardNomineeReviewer.CalculateTotalScore
        Throw New NotImplementedException(" CalculateTotalScore is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    

''' <summary>
''' Builds the descriptor list used for data binding: only properties carrying Bindable(True) are
''' taken, then they are arranged by the order array.
''' </summary>
Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

Dim out As PropertyDescriptorCollection
' This array sets the column order; it has 24 names, and read-only related objects such as
' Reviewer and ReviewerScorings are absent from it.
Dim order As String() = {"OrganizationId", "OrganizationUnitId", "AwardNomineeReviewerId", "AwardId", "AwardNomineeId", "AwardReviewerId", "ReviewStatusCode", "ReviewStageCode", "AssignedDate", "ReviewDate", "Score", "AverageScore", "MedianScore", "ReviewDueDate", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "MasterCustomerId", "SubCustomerId", "EmployerMasterCustomerId", "EmployerSubCustomerId"}
' In VB, attributes(0) declares an array with upper bound 0, i.e. one element, which holds the
' single filter attribute.
Dim attributes(0) As Attribute

attributes(0) = New System.ComponentModel.BindableAttribute(True)
' Properties are looked up on the API type that the app maps to IAwardNomineeReviewer, not on this
' class directly.
out = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IAwardNomineeReviewer)), attributes)
Return out.Sort(order)

End Function

''' <summary>
''' Display values returned by the read-only properties above; Friend access means only code in this
''' assembly can fill them.
''' </summary>
Friend _ReviewerLastFirstName As String = String.Empty
Friend _ReviewerLabelName As String = String.Empty
Friend _Employer As String = String.Empty
Friend _ViewDetails As String = String.Empty
Friend _FormattedReviewerScoring As String = String.Empty
Friend _RequiredResponsesProvidedFlag As Boolean


End Class

End Namespace
