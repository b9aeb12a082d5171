' Exposes one row of a reviewer-submission view as a read-only business object that data binding
' can use. Every property reads a named column through the inherited Getter and converts the value
' with CStr, CInt, CDate, CDec or CLng, or casts it to ICode. Each code-valued column comes in a
' pair: an ICode property, and a bindable string twin that calls Getter with True as a second
' argument. The constructors only forward to BusinessObject, which holds the container, row and
' schema state that Getter depends on. PropertyDescriptors lists the bindable properties in the
' fixed order of its name array, so that array must stay in step with the properties.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
    ''' <summary>
    ''' Serializable works together with the SerializationInfo/StreamingContext constructor below,
    ''' so instances can pass through runtime serialization. Description supplies the text that
    ''' component-model tools show for the type.
    ''' </summary>
    <Global.System.SerializableAttribute(), Global.System.ComponentModel.Description("Abstract Reviewer Submissions View")> _
    Public Class AbstractReviewerSubmissionsView
        Inherits BusinessObject
        Implements IAbstractReviewerSubmissionsView

#Region "Constructors"

        ''' <summary>
        ''' Creates an object with no container and no row. Any values the properties return then
        ''' come from what BusinessObject does with an empty instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to an owning collection but passes Nothing for the row. The object
        ''' belongs to a list before any data is loaded into it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Hands both the owning collection and the source DataRow to BusinessObject. The
        ''' properties below read only through Getter, so what the base class does with this row
        ''' decides the values they return.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row; BusinessObject handles
        ''' the rest.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the Serializable attribute relies on. Removing it or
        ''' changing its signature would break restoring a serialized instance.
        ''' </summary>
        Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Names the collection type that holds objects of this class, so code working through
        ''' BusinessObject can learn the list type without knowing this subclass.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Global.System.Type
            Get
                Return GetType(AbstractReviewerSubmissionsViewList)
            End Get
        End Property

#Region "Properties and Associations"

        ''' <summary>
        ''' Call Type Code
        ''' </summary>
        Public Overridable ReadOnly Property CallTypeCode() As ICode Implements IAbstractReviewerSubmissionsView.CallTypeCode
            Get
                ' CType to ICode passes Nothing through as Nothing. Any other value that does not
                ' implement ICode raises InvalidCastException.
                Return CType(Me.Getter("CallTypeCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Call Type Code (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property CallTypeCodeString() As String
            Get
                ' Reads the same CallTypeCode column, with True passed to Getter, and returns it
                ' as a String. Browsable and Bindable expose this string to designers and grids,
                ' which may not be able to show an ICode directly.
                Return CStr(Me.Getter("CallTypeCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Is the Master Customer Identifier 
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IAbstractReviewerSubmissionsView.MasterCustomerId
            Get
                ' CStr turns Nothing into Nothing and turns a number into its text. A value it
                ' cannot convert, such as DBNull, raises InvalidCastException.
                Return CStr(Me.Getter("MasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Is the primary SubCustomer Identifier 
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IAbstractReviewerSubmissionsView.SubCustomerId
            Get
                ' CInt rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4. A value outside
                ' the Integer range raises OverflowException.
                Return CInt(Me.Getter("SubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Assignment Date 
        ''' </summary>
        Public Overridable ReadOnly Property AssignmentDate() As Date Implements IAbstractReviewerSubmissionsView.AssignmentDate
            Get
                ' CDate accepts a Date or a string it can parse as a date. Any other value, DBNull
                ' included, raises InvalidCastException, so an empty date column only reaches
                ' callers as whatever Getter substitutes for it.
                Return CDate(Me.Getter("AssignmentDate"))
            End Get
        End Property

        ''' <summary>
        ''' Assignment Status Code
        ''' </summary>
        Public Overridable ReadOnly Property AssignmentStatusCode() As ICode Implements IAbstractReviewerSubmissionsView.AssignmentStatusCode
            Get
                ' Same ICode cast as CallTypeCode. Its string twin follows, for binding.
                Return CType(Me.Getter("AssignmentStatusCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Assignment Status Code (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property AssignmentStatusCodeString() As String
            Get
                Return CStr(Me.Getter("AssignmentStatusCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Assignment Status Date 
        ''' </summary>
        Public Overridable ReadOnly Property AssignmentStatusDate() As Date Implements IAbstractReviewerSubmissionsView.AssignmentStatusDate
            Get
                ' Uses the same CDate conversion as AssignmentDate, so it has the same
                ' InvalidCastException rule for values that are not dates.
                Return CDate(Me.Getter("AssignmentStatusDate"))
            End Get
        End Property

        ''' <summary>
        ''' Assignment Status Reason Code
        ''' </summary>
        Public Overridable ReadOnly Property AssignmentStatusReasonCode() As ICode Implements IAbstractReviewerSubmissionsView.AssignmentStatusReasonCode
            Get
                ' Same ICode cast, here for the reason code attached to the assignment status.
                Return CType(Me.Getter("AssignmentStatusReasonCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Assignment Status Reason Code (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property AssignmentStatusReasonCodeString() As String
            Get
                Return CStr(Me.Getter("AssignmentStatusReasonCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Reviewer role (i.e. Primary, Secondary, SuperReviewer)
        ''' </summary>
        Public Overridable ReadOnly Property ReviewerRoleCode() As ICode Implements IAbstractReviewerSubmissionsView.ReviewerRoleCode
            Get
                ' Returns the reviewer role as an ICode; ReviewerRoleCodeString gives the bound
                ' text of the same column.
                Return CType(Me.Getter("ReviewerRoleCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Reviewer role (i.e. Primary, Secondary, SuperReviewer) (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property ReviewerRoleCodeString() As String
            Get
                Return CStr(Me.Getter("ReviewerRoleCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Reviewer Due Date 
        ''' </summary>
        Public Overridable ReadOnly Property ReviewDueDate() As Date Implements IAbstractReviewerSubmissionsView.ReviewDueDate
            Get
                ' Uses the same CDate rule as the other date properties.
                Return CDate(Me.Getter("ReviewDueDate"))
            End Get
        End Property

        ''' <summary>
        ''' Review Received Date 
        ''' </summary>
        Public Overridable ReadOnly Property ReviewReceivedDate() As Date Implements IAbstractReviewerSubmissionsView.ReviewReceivedDate
            Get
                ' Uses the same CDate rule. A received date that is not set can only appear as
                ' whatever value Getter yields for it.
                Return CDate(Me.Getter("ReviewReceivedDate"))
            End Get
        End Property

        ''' <summary>
        ''' Reviewer Average Score 
        ''' </summary>
        Public Overridable ReadOnly Property ReviewerAverageScore() As Decimal Implements IAbstractReviewerSubmissionsView.ReviewerAverageScore
            Get
                ' CDec keeps the score in Decimal, with no float rounding. For example, a stored
                ' 3.75 comes back exactly as 3.75D, and a non-numeric value raises
                ' InvalidCastException.
                Return CDec(Me.Getter("ReviewerAverageScore"))
            End Get
        End Property

        ''' <summary>
        ''' Abstract Submission Id 
        ''' </summary>
        Public Overridable ReadOnly Property AbstractSubmissionId() As Long Implements IAbstractReviewerSubmissionsView.AbstractSubmissionId
            Get
                ' CLng uses the same half-to-even rounding as CInt, but over the Long range.
                ' Identifiers beyond Integer range, such as 3000000000, still convert.
                Return CLng(Me.Getter("AbstractSubmissionId"))
            End Get
        End Property

        ''' <summary>
        ''' Organization Identifier
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId() As String Implements IAbstractReviewerSubmissionsView.OrganizationId
            Get
                ' String identifiers such as this one go through CStr and are not parsed into
                ' numbers.
                Return CStr(Me.Getter("OrganizationId"))
            End Get
        End Property

        ''' <summary>
        ''' Organization Unit Identifier
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IAbstractReviewerSubmissionsView.OrganizationUnitId
            Get
                Return CStr(Me.Getter("OrganizationUnitId"))
            End Get
        End Property

        ''' <summary>
        ''' Abstract Call Code 
        ''' </summary>
        Public Overridable ReadOnly Property AbstractCallCode() As String Implements IAbstractReviewerSubmissionsView.AbstractCallCode
            Get
                ' The call code is a plain String, not an ICode, so it has no string twin.
                Return CStr(Me.Getter("AbstractCallCode"))
            End Get
        End Property

        ''' <summary>
        ''' What type of Abstract Submission is this? - Reviewer or Presentation
        ''' </summary>
        Public Overridable ReadOnly Property SubmissionTypeCode() As String Implements IAbstractReviewerSubmissionsView.SubmissionTypeCode
            Get
                ' Returned as a raw String, not an ICode, unlike the other status and type codes
                ' here.
                Return CStr(Me.Getter("SubmissionTypeCode"))
            End Get
        End Property

        ''' <summary>
        ''' Submission Date
        ''' </summary>
        Public Overridable ReadOnly Property SubmissionDate() As Date Implements IAbstractReviewerSubmissionsView.SubmissionDate
            Get
                ' Uses the same CDate rule as the other date properties.
                Return CDate(Me.Getter("SubmissionDate"))
            End Get
        End Property

        ''' <summary>
        ''' External Status of the Abstract Submission
        ''' </summary>
        Public Overridable ReadOnly Property ExternalStatusCode() As ICode Implements IAbstractReviewerSubmissionsView.ExternalStatusCode
            Get
                ' Same ICode cast. ExternalStatusCodeString returns the bound text of this column.
                Return CType(Me.Getter("ExternalStatusCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' External Status of the Abstract Submission (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property ExternalStatusCodeString() As String
            Get
                Return CStr(Me.Getter("ExternalStatusCode", True))
            End Get
        End Property

        ''' <summary>
        ''' External Status Date
        ''' </summary>
        Public Overridable ReadOnly Property ExternalStatusDate() As Date Implements IAbstractReviewerSubmissionsView.ExternalStatusDate
            Get
                ' Uses the same CDate rule as the other date properties.
                Return CDate(Me.Getter("ExternalStatusDate"))
            End Get
        End Property

        ''' <summary>
        ''' Internal Status of the Abstract Submission
        ''' </summary>
        Public Overridable ReadOnly Property InternalStatusCode() As ICode Implements IAbstractReviewerSubmissionsView.InternalStatusCode
            Get
                ' Same ICode cast, read from the InternalStatusCode column.
                Return CType(Me.Getter("InternalStatusCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Internal Status of the Abstract Submission (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property InternalStatusCodeString() As String
            Get
                Return CStr(Me.Getter("InternalStatusCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Internal Status Date
        ''' </summary>
        Public Overridable ReadOnly Property InternalStatusDate() As Date Implements IAbstractReviewerSubmissionsView.InternalStatusDate
            Get
                ' Uses the same CDate rule as the other date properties.
                Return CDate(Me.Getter("InternalStatusDate"))
            End Get
        End Property

        ''' <summary>
        ''' Alternate Submission Number
        ''' </summary>
        Public Overridable ReadOnly Property AlternateSubmissionNumber() As String Implements IAbstractReviewerSubmissionsView.AlternateSubmissionNumber
            Get
                Return CStr(Me.Getter("AlternateSubmissionNumber"))
            End Get
        End Property

        ''' <summary>
        ''' What is the Primary Topic Associated with this Abstract Submission?
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryTopicCode() As ICode Implements IAbstractReviewerSubmissionsView.PrimaryTopicCode
            Get
                ' Same ICode cast; its string twin follows.
                Return CType(Me.Getter("PrimaryTopicCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' What is the Primary Topic Associated with this Abstract Submission? (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property PrimaryTopicCodeString() As String
            Get
                Return CStr(Me.Getter("PrimaryTopicCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Category of the Publication
        ''' </summary>
        Public Overridable ReadOnly Property CategoryCode() As ICode Implements IAbstractReviewerSubmissionsView.CategoryCode
            Get
                ' Same ICode cast; CategoryCodeString returns its bound text.
                Return CType(Me.Getter("CategoryCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Category of the Publication (Read Only String)
        ''' </summary>
        <Global.System.ComponentModel.Browsable(True), Global.System.ComponentModel.Bindable(True)>
        Public ReadOnly Property CategoryCodeString() As String
            Get
                Return CStr(Me.Getter("CategoryCode", True))
            End Get
        End Property

        ''' <summary>
        ''' What is the estimated length (in minutes) of this abstract submission, as a presenter/poster?
        ''' </summary>
        Public Overridable ReadOnly Property LengthInMinutes() As Integer Implements IAbstractReviewerSubmissionsView.LengthInMinutes
            Get
                ' Uses the same CInt half-to-even rounding; a stored 90 returns 90.
                Return CInt(Me.Getter("LengthInMinutes"))
            End Get
        End Property

        ''' <summary>
        ''' Title of the Abstract Submission
        ''' </summary>
        Public Overridable ReadOnly Property Title() As String Implements IAbstractReviewerSubmissionsView.Title
            Get
                Return CStr(Me.Getter("Title"))
            End Get
        End Property

        ''' <summary>
        ''' Submission Average Score 
        ''' </summary>
        Public Overridable ReadOnly Property SubmissionAverageScore() As Decimal Implements IAbstractReviewerSubmissionsView.SubmissionAverageScore
            Get
                ' Uses the same CDec conversion as ReviewerAverageScore. Both read their own
                ' columns through Getter, and nothing here recomputes either one.
                Return CDec(Me.Getter("SubmissionAverageScore"))
            End Get
        End Property

        ''' <summary>
        ''' Abstract Submission Reviewer Id 
        ''' </summary>
        Public Overridable ReadOnly Property AbstractSubmissionReviewerId() As Long Implements IAbstractReviewerSubmissionsView.AbstractSubmissionReviewerId
            Get
                ' Uses the same CLng conversion as AbstractSubmissionId.
                Return CLng(Me.Getter("AbstractSubmissionReviewerId"))
            End Get
        End Property


#End Region

#Region "Descriptors"

        ''' <summary>
        ''' Shared, so binding code can fetch descriptors without an instance. It asks the type
        ''' cache for the bindable properties of the type mapped to the interface, then orders them
        ''' by the names listed below.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
            Dim attrs As Global.System.Attribute()
            Dim filtered As Global.System.ComponentModel.PropertyDescriptorCollection
            ' In VB, the bound 27 gives 28 slots, 0 through 27, one for each interface property in
            ' declaration order. A new property needs a larger bound and a new entry here, or the
            ' sort will ignore it.
            Dim sorted(27) As String
            ' Creates a one-element attribute array; slot 0 is filled with the Bindable filter
            ' below.
            attrs = New Global.System.Attribute(0) {}

            sorted(0) = "CallTypeCode"
            sorted(1) = "MasterCustomerId"
            sorted(2) = "SubCustomerId"
            sorted(3) = "AssignmentDate"
            sorted(4) = "AssignmentStatusCode"
            sorted(5) = "AssignmentStatusDate"
            sorted(6) = "AssignmentStatusReasonCode"
            sorted(7) = "ReviewerRoleCode"
            sorted(8) = "ReviewDueDate"
            sorted(9) = "ReviewReceivedDate"
            sorted(10) = "ReviewerAverageScore"
            sorted(11) = "AbstractSubmissionId"
            sorted(12) = "OrganizationId"
            sorted(13) = "OrganizationUnitId"
            sorted(14) = "AbstractCallCode"
            sorted(15) = "SubmissionTypeCode"
            sorted(16) = "SubmissionDate"
            sorted(17) = "ExternalStatusCode"
            sorted(18) = "ExternalStatusDate"
            sorted(19) = "InternalStatusCode"
            sorted(20) = "InternalStatusDate"
            sorted(21) = "AlternateSubmissionNumber"
            sorted(22) = "PrimaryTopicCode"
            sorted(23) = "CategoryCode"
            sorted(24) = "LengthInMinutes"
            sorted(25) = "Title"
            sorted(26) = "SubmissionAverageScore"
            sorted(27) = "AbstractSubmissionReviewerId"
            ' The filter keeps only properties marked Bindable(True), so non-bindable properties
            ' of the mapped type are dropped.
            attrs(0) = New Global.System.ComponentModel.BindableAttribute(True)

            ' App.GetAPITypeForInterface resolves the type registered for the interface, and
            ' TypeCache.GetProperties applies the attribute filter to that type.
            filtered = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractReviewerSubmissionsView)), attrs)
            ' PropertyDescriptorCollection.Sort places the named properties first, in array order.
            ' Any remaining descriptors, such as the String twins if they pass the filter, follow
            ' in default alphabetical order.
            Return filtered.Sort(sorted)
        End Function

#End Region

    End Class
End Namespace
