' Wraps one reviewer's evaluation of an abstract submission as a business object that keeps no
' fields of its own. Every property reads and writes through the base class's Getter and Setter,
' keyed by a string equal to the property name. The constructors pass a container, data row,
' schema or serialization data on to BusinessObject. The criterion and score codes each have a
' string companion that converts text to and from the code object. The shared PropertyDescriptors
' function returns the bindable properties in a fixed column order.
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports System.Runtime.Serialization

Namespace AbstractInfo
''' <summary>
''' The Abstract Submission Reviewer Evaluation
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Abstract Submission Reviewer Evaluation")> _
Public Class AbstractSubmissionReviewerEvaluation: Inherits BusinessObject
    Implements IAbstractSubmissionReviewerEvaluation

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor that implicitly runs the base parameterless constructor, so no
    ''' container, row or schema is supplied.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection with no data row; Nothing is passed for the row argument
    ''' of the two-argument base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection and backs it with an existing System.Data.DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the formatter calls it
    ''' and the base class rebuilds state from the SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New (info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Gets strongly-typed type of Container
    ''' </summary>
    Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Returns the strongly typed collection class that holds these objects, overriding the
            ' base class's ContainerType.
            Return GetType(AbstractSubmissionReviewerEvaluations)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets Abstract Submission Reviewer Evaluation Id
    ''' </summary>
    Overridable Property AbstractSubmissionReviewerEvaluationId() As Long Implements IAbstractSubmissionReviewerEvaluation.AbstractSubmissionReviewerEvaluationId
        Get
            ' The key string must stay identical to the property name, because PropertyDescriptors
            ' sorts by the same names. If Getter returns Nothing, CType yields 0 for Long.
            Return CType(Getter("AbstractSubmissionReviewerEvaluationId"), Long)
        End Get
        Set(ByVal Value As Long)
            ' Writes through the base Setter rather than a field, so any change tracking lives in
            ' BusinessObject.
            Setter("AbstractSubmissionReviewerEvaluationId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Abstract Submission Id
    ''' </summary>
    Overridable Property AbstractSubmissionId() As Long Implements IAbstractSubmissionReviewerEvaluation.AbstractSubmissionId
        Get
            Return CType(Getter("AbstractSubmissionId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Abstract Submission Reviewer Id
    ''' </summary>
    Overridable Property AbstractSubmissionReviewerId() As Long Implements IAbstractSubmissionReviewerEvaluation.AbstractSubmissionReviewerId
        Get
            Return CType(Getter("AbstractSubmissionReviewerId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionReviewerId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Reviewer Master Customer Id
    ''' </summary>
    Overridable Property ReviewerMasterCustomerId() As String Implements IAbstractSubmissionReviewerEvaluation.ReviewerMasterCustomerId
        Get
            ' Strings convert from Nothing to Nothing, so callers may receive Nothing rather than
            ' an empty string.
            Return CType(Getter("ReviewerMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ReviewerMasterCustomerId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Reviewer Sub Customer Id
    ''' </summary>
    Overridable Property ReviewerSubCustomerId() As Integer Implements IAbstractSubmissionReviewerEvaluation.ReviewerSubCustomerId
        Get
            ' CType of Nothing to Integer yields 0, so an unset sub customer id reads as 0.
            Return CType(Getter("ReviewerSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("ReviewerSubCustomerId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Abstract Call Submission Type Reviewer Evaluation Control Id
    ''' </summary>
    Overridable Property AbstractCallSubmissionTypeReviewerEvaluationControlId() As Long Implements IAbstractSubmissionReviewerEvaluation.AbstractCallSubmissionTypeReviewerEvaluationControlId
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewerEvaluationControlId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractCallSubmissionTypeReviewerEvaluationControlId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Reviewer Evaluation Criterion Description
    ''' </summary>
    Overridable Property ReviewerEvaluationCriterionDescription() As String Implements IAbstractSubmissionReviewerEvaluation.ReviewerEvaluationCriterionDescription
        Get
            Return CType(Getter("ReviewerEvaluationCriterionDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ReviewerEvaluationCriterionDescription",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Reviewer Evaluation Criterion Code
    ''' </summary>
    Overridable Property ReviewerEvaluationCriterionCode() As ICode Implements IAbstractSubmissionReviewerEvaluation.ReviewerEvaluationCriterionCode
        Get
            ' The stored value is cast to ICode, so whatever Setter stored under this key must
            ' implement ICode or the cast throws InvalidCastException.
            Return CType(Getter("ReviewerEvaluationCriterionCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ReviewerEvaluationCriterionCode",  Value)
        End Set
    End Property

    ''' <summary>
    ''' String form of the criterion code. It is neither Overridable nor part of the interface, and
    ''' its name is absent from the PropertyDescriptors order list.
    ''' </summary>
    Property ReviewerEvaluationCriterionCodeString() As String
        Get
            ' Calls Getter with a second argument of True under the same key as the ICode
            ' property, and the result is cast to String rather than ICode.
            Return CType(Getter("ReviewerEvaluationCriterionCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Looks Value up in the List of the current criterion code, converts the entry with
            ' ToCodeObject, and assigns it through the ICode property. The current code must not
            ' be Nothing, or the member access throws NullReferenceException.
            ReviewerEvaluationCriterionCode = ReviewerEvaluationCriterionCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Reviewer Evaluation Score Code
    ''' </summary>
    Overridable Property ReviewerEvaluationScoreCode() As ICode Implements IAbstractSubmissionReviewerEvaluation.ReviewerEvaluationScoreCode
        Get
            Return CType(Getter("ReviewerEvaluationScoreCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ReviewerEvaluationScoreCode",  Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for the score code, working the same way as
    ''' ReviewerEvaluationCriterionCodeString.
    ''' </summary>
    Property ReviewerEvaluationScoreCodeString() As String
        Get
            Return CType(Getter("ReviewerEvaluationScoreCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Uses the List of the current score code to resolve the text, so a score code object
            ' must already be present before this setter runs.
            ReviewerEvaluationScoreCode = ReviewerEvaluationScoreCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Evaluator Master Customer Id
    ''' </summary>
    Overridable Property EvaluatorMasterCustomerId() As String Implements IAbstractSubmissionReviewerEvaluation.EvaluatorMasterCustomerId
        Get
            Return CType(Getter("EvaluatorMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("EvaluatorMasterCustomerId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Evaluator Sub Customer Id
    ''' </summary>
    Overridable Property EvaluatorSubCustomerId() As Integer Implements IAbstractSubmissionReviewerEvaluation.EvaluatorSubCustomerId
        Get
            Return CType(Getter("EvaluatorSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("EvaluatorSubCustomerId",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Review Date
    ''' </summary>
    Overridable Property ReviewDate() As Date Implements IAbstractSubmissionReviewerEvaluation.ReviewDate
        Get
            ' If Getter returns Nothing, CType gives the default Date value, not an error.
            Return CType(Getter("ReviewDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("ReviewDate",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Comments
    ''' </summary>
    Overridable Property Comments() As String Implements IAbstractSubmissionReviewerEvaluation.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments",  Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets the date/time that this was added
    ''' </summary>
    Overridable ReadOnly Property AddedOn() As Date Implements IAbstractSubmissionReviewerEvaluation.AddedOn
        Get
            ' The audit properties AddedOn, AddedBy, ChangedOn and ChangedBy have no setter, so
            ' this class only exposes whatever the base class holds under these keys.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Gets the User or Process that added this Abstract Submission Reviewer Evaluation
    ''' </summary>
    Overridable ReadOnly Property AddedBy() As String Implements IAbstractSubmissionReviewerEvaluation.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' Gets the date/time last changed
    ''' </summary>
    Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractSubmissionReviewerEvaluation.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Gets the User or Process that last changed this Abstract Submission Reviewer Evaluation
    ''' </summary>
    Overridable ReadOnly Property ChangedBy() As String Implements IAbstractSubmissionReviewerEvaluation.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' Gets Concurreny ID
    ''' </summary>
    Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractSubmissionReviewerEvaluation.ConcurrencyId
        Get
            ' Read-only like the audit fields; the class offers no way to change it.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property


    ''' <summary>
    ''' Gets the related Abstract Submission Reviewer
    ''' </summary>
    Overridable ReadOnly Property AbstractSubmissionReviewerInfo() As IAbstractSubmissionReviewer Implements IAbstractSubmissionReviewerEvaluation.AbstractSubmissionReviewerInfo
        Get
            ' Related-record properties are read-only and fetched through Getter under their own
            ' keys. Their names are not in the PropertyDescriptors order list.
            Return CType(Getter("AbstractSubmissionReviewerInfo"), IAbstractSubmissionReviewer)
        End Get
    End Property

    ''' <summary>
    ''' Gets the related Abstract Call Submission Type Reviewer Evaluation Control
    ''' </summary>
    Overridable ReadOnly Property AbstractCallSubmissionTypeReviewerEvaluationControlInfo() As IAbstractCallSubmissionTypeReviewerEvaluationControl Implements IAbstractSubmissionReviewerEvaluation.AbstractCallSubmissionTypeReviewerEvaluationControlInfo
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewerEvaluationControlInfo"), IAbstractCallSubmissionTypeReviewerEvaluationControl)
        End Get
    End Property

    ''' <summary>
    ''' Gets the related Abstract Submission
    ''' </summary>
    Overridable ReadOnly Property AbstractSubmissionInfo() As IAbstractSubmission Implements IAbstractSubmissionReviewerEvaluation.AbstractSubmissionInfo
        Get
            Return CType(Getter("AbstractSubmissionInfo"), IAbstractSubmission)
        End Get
    End Property


    ''' <summary>
    ''' Overloads Shared hides any same-named base member by signature. Callers get descriptors for
    ''' the concrete type that GetAPITypeForInterface maps from
    ''' IAbstractSubmissionReviewerEvaluation.
    ''' </summary>
    Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A one-element attribute array; only properties marked Bindable(True) pass the filter in
        ' GetProperties.
        Dim bindableOnly(0) As System.Attribute
        bindableOnly(0) = New BindableAttribute(True)
        ' Gets the bindable properties from App.TypeCache instead of reflecting over this class
        ' directly.
        Dim returnCollection As PropertyDescriptorCollection = _
            App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)), bindableOnly)
        ' PropertyDescriptorCollection.Sort returns a new collection with these 18 names first, in
        ' this order, followed by the remaining descriptors in the default order. For example,
        ' ReviewDate lands twelfth, while a bindable property not listed here, such as a code
        ' string companion, comes after ConcurrencyId. Renaming a property without updating this
        ' list drops it out of the fixed order.
        Return returnCollection.Sort(New string() { _
              "AbstractSubmissionReviewerEvaluationId", _
              "AbstractSubmissionId", _
              "AbstractSubmissionReviewerId", _
              "ReviewerMasterCustomerId", _
              "ReviewerSubCustomerId", _
              "AbstractCallSubmissionTypeReviewerEvaluationControlId", _
              "ReviewerEvaluationCriterionDescription", _
              "ReviewerEvaluationCriterionCode", _
              "ReviewerEvaluationScoreCode", _
              "EvaluatorMasterCustomerId", _
              "EvaluatorSubCustomerId", _
              "ReviewDate", _
              "Comments", _
              "AddedOn", _
              "AddedBy", _
              "ChangedOn", _
              "ChangedBy", _
              "ConcurrencyId" _
        })
    End Function

End Class
End Namespace
