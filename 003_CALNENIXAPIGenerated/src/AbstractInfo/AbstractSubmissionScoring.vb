' Wraps one scoring entry for an abstract submission as a business object, with every property
' reading or writing a named field through the inherited Getter and Setter, so field storage
' belongs to BusinessObject rather than to this class. Each ICode property has a String partner
' that reads the same field by passing True to Getter and writes by resolving the text to a code
' object, then assigning through the typed property. The audit fields, ConcurrencyId and the two
' Info references have no setters here. PropertyDescriptors reports the bindable properties in a
' fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports Microsoft.VisualBasic

Namespace AbstractInfo
    <Serializable()>
    <Description("Abstract Submission Scoring")>
    Public Class AbstractSubmissionScoring
        Inherits BusinessObject
        Implements IAbstractSubmissionScoring

#Region "Constructors"

        ''' <summary>
        ''' Parameterless construction leaves all setup to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Passes Nothing for the row, so the object is tied to its container with no DataRow
            ' supplied.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow, so the getters below return whatever that row already holds.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema rather than from a container or row.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Forwards the serialization info and context unchanged to the base constructor; this
        ''' class adds no serialized fields of its own.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "IBusinessObject"

        ''' <summary>
        ''' Names AbstractSubmissionScorings as the collection type that holds these objects.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(AbstractSubmissionScorings)
            End Get
        End Property

#End Region

#Region "Properties"

        ''' <summary>
        ''' Getter's result is converted to Long on return, so the field name string must match
        ''' exactly the name the base class stores it under.
        ''' </summary>
        Public Overridable Property AbstractSubmissionScoringId As Long Implements IAbstractSubmissionScoring.AbstractSubmissionScoringId
            Get
                Return Getter("AbstractSubmissionScoringId")
            End Get
            Set(value As Long)
                Setter("AbstractSubmissionScoringId", value)
            End Set
        End Property

        Public Overridable Property AbstractSubmissionId As Long Implements IAbstractSubmissionScoring.AbstractSubmissionId
            Get
                Return Getter("AbstractSubmissionId")
            End Get
            Set(value As Long)
                Setter("AbstractSubmissionId", value)
            End Set
        End Property

        Public Overridable Property AbstractSubmissionReviewerId As Long Implements IAbstractSubmissionScoring.AbstractSubmissionReviewerId
            Get
                Return Getter("AbstractSubmissionReviewerId")
            End Get
            Set(value As Long)
                Setter("AbstractSubmissionReviewerId", value)
            End Set
        End Property

        Public Overridable Property AbstractCallSubmissionTypeScoringControlId As Long Implements IAbstractSubmissionScoring.AbstractCallSubmissionTypeScoringControlId
            Get
                Return Getter("AbstractCallSubmissionTypeScoringControlId")
            End Get
            Set(value As Long)
                Setter("AbstractCallSubmissionTypeScoringControlId", value)
            End Set
        End Property

        ''' <summary>
        ''' The criterion description is stored as a plain string field, separate from
        ''' ScoringCriterionCode.
        ''' </summary>
        Public Overridable Property SubmissionScoringCriterionDescription As String Implements IAbstractSubmissionScoring.SubmissionScoringCriterionDescription
            Get
                Return Getter("SubmissionScoringCriterionDescription")
            End Get
            Set(value As String)
                Setter("SubmissionScoringCriterionDescription", value)
            End Set
        End Property

        Public Overridable Property ScoringAnswerSubcode As ICode Implements IAbstractSubmissionScoring.ScoringAnswerSubcode
            Get
                Return Getter("ScoringAnswerSubcode")
            End Get
            Set(value As ICode)
                Setter("ScoringAnswerSubcode", value)
            End Set
        End Property

        ''' <summary>
        ''' Text form of ScoringAnswerSubcode: it reads the same field as the typed property, with
        ''' True asking Getter for its string form.
        ''' </summary>
        Public Property ScoringAnswerSubcodeString As String
            Get
                Return Getter("ScoringAnswerSubcode", True)
            End Get
            Set(value As String)
                ' Looks the text up through the current code's List, turns the match into a code
                ' object, and assigns it through the typed property so the write still goes
                ' through Setter under "ScoringAnswerSubcode".
                ScoringAnswerSubcode = ScoringAnswerSubcode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Reviewer comments are free text, held apart from the coded score and answer fields.
        ''' </summary>
        Public Overridable Property Comments As String Implements IAbstractSubmissionScoring.Comments
            Get
                Return Getter("Comments")
            End Get
            Set(value As String)
                Setter("Comments", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have only getters, so their values can come only from the data behind
        ''' the object, not from callers of this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As Date Implements IAbstractSubmissionScoring.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy As String Implements IAbstractSubmissionScoring.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IAbstractSubmissionScoring.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractSubmissionScoring.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is likewise read-only here; it is exposed for reading alongside the audit
        ''' fields.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractSubmissionScoring.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' The related submission is read by name from the base class like any other field; there
        ''' is no setter, so the link is changed through AbstractSubmissionId instead.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractSubmissionInfo As IAbstractSubmission Implements IAbstractSubmissionScoring.AbstractSubmissionInfo
            Get
                Return Getter("AbstractSubmissionInfo")
            End Get
        End Property

        ''' <summary>
        ''' The scoring control reference is read-only in the same way, paired with
        ''' AbstractCallSubmissionTypeScoringControlId.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractCallSubmissionTypeScoringControlInfo As IAbstractCallSubmissionTypeScoringControl Implements IAbstractSubmissionScoring.AbstractCallSubmissionTypeScoringControlInfo
            Get
                Return Getter("AbstractCallSubmissionTypeScoringControlInfo")
            End Get
        End Property

        Public Overridable Property ScoringAnswerText As String Implements IAbstractSubmissionScoring.ScoringAnswerText
            Get
                Return Getter("ScoringAnswerText")
            End Get
            Set(value As String)
                Setter("ScoringAnswerText", value)
            End Set
        End Property

        ''' <summary>
        ''' Criterion, answer subcode and score are all ICode values, each with a String companion
        ''' that follows the same pattern.
        ''' </summary>
        Public Overridable Property ScoringCriterionCode As ICode Implements IAbstractSubmissionScoring.ScoringCriterionCode
            Get
                Return Getter("ScoringCriterionCode")
            End Get
            Set(value As ICode)
                Setter("ScoringCriterionCode", value)
            End Set
        End Property

        Public Property ScoringCriterionCodeString As String
            Get
                Return Getter("ScoringCriterionCode", True)
            End Get
            Set(value As String)
                ' Resolves the text through the current criterion code's List, just as
                ' ScoringAnswerSubcodeString does for its field.
                ScoringCriterionCode = ScoringCriterionCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Completion is a separate Boolean, so setting a score code does not change this flag
        ''' here.
        ''' </summary>
        Public Overridable Property ScoringCompleteFlag As Boolean Implements IAbstractSubmissionScoring.ScoringCompleteFlag
            Get
                Return Getter("ScoringCompleteFlag")
            End Get
            Set(value As Boolean)
                Setter("ScoringCompleteFlag", value)
            End Set
        End Property

        Public Overridable Property ScoringCode As ICode Implements IAbstractSubmissionScoring.ScoringCode
            Get
                Return Getter("ScoringCode")
            End Get
            Set(value As ICode)
                Setter("ScoringCode", value)
            End Set
        End Property

        Public Property ScoringCodeString As String
            Get
                Return Getter("ScoringCode", True)
            End Get
            Set(value As String)
                ' Same text-to-code path for the score itself: resolve through List, convert with
                ' ToCodeObject, then assign through ScoringCode.
                ScoringCode = ScoringCode.List(value).ToCodeObject()
            End Set
        End Property

#End Region

#Region "Object Model"

        ''' <summary>
        ''' Shared and marked Overloads, so it is called on the type and hides any same-named base
        ''' member. It maps the interface to its API type, keeps only properties carrying
        ''' Bindable(True), and orders them by the name list. The list has 16 names and leaves out
        ''' the two Info properties, so where those land, if they are bindable, depends on Sort.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractSubmissionScoring)), {New BindableAttribute(True)}) _
                    .Sort({
                          "AbstractSubmissionScoringId",
                          "AbstractSubmissionId",
                          "AbstractSubmissionReviewerId",
                          "AbstractCallSubmissionTypeScoringControlId",
                          "SubmissionScoringCriterionDescription",
                          "ScoringAnswerSubcode",
                          "Comments",
                          "AddedOn",
                          "AddedBy",
                          "ChangedOn",
                          "ChangedBy",
                          "ConcurrencyId",
                          "ScoringAnswerText",
                          "ScoringCriterionCode",
                          "ScoringCompleteFlag",
                          "ScoringCode"
                    })

        End Function

#End Region

    End Class

End Namespace
