' Wraps one reviewer-assignment record as a business object for award reviews. Almost every
' property reads a named column through the base class Getter, so its value comes from whatever
' row, container or serialized data the object was built from. The two code properties each have a
' String twin that calls Getter with a second True argument. ReviewAverageScore instead returns a
' Friend field that other code in the assembly must set, because nothing here assigns it. The
' shared PropertyDescriptors function builds the bindable property list for this view's interface
' type.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace AwardInfo

#Region " Award Nominee Reviewer View "

    <Serializable(),
     System.ComponentModel.Description("Award Nominee Reviewer View")>
    Public Class AwardNomineeReviewerView
        Inherits BusinessObject
        Implements API.AwardInfo.IAwardNomineeReviewerView

        ''' <summary>
        ''' Backs ReviewAverageScore. No constructor here assigns it, so it reads 0 until code in
        ''' the same assembly sets it.
        ''' </summary>
        Friend _ReviewAverageScore As Decimal

        ''' <summary>
        ''' Each constructor only forwards its arguments to BusinessObject, so all row binding and
        ''' storage happen in the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Binds the object to a container and a DataRow, which is where the Getter calls below
        ''' read their column values.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor, needed because the class is marked Serializable. It
        ''' restores only what the base class restores.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names AwardNomineeReviewerViewList as the collection type for this object. Keep it in
        ''' step if that list class is renamed or replaced.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                Return GetType(AwardNomineeReviewerViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property NomineeReviewerId() As Long Implements API.AwardInfo.IAwardNomineeReviewerView.NomineeReviewerId
            Get
                ' Getter looks the value up by column name, and the result is converted to Long on
                ' return. The string must match the column name exactly, or the lookup fails.
                Return Getter("NomineeReviewerId")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewStageCode() As ICode Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewStageCode
            Get
                ' Returns the stage as an ICode object. ReviewStageCodeString reads the same
                ' column as text.
                Return Getter("ReviewStageCode")
            End Get
        End Property

        Public ReadOnly Property ReviewStageCodeString() As String
            Get
                ' The extra True argument selects a different Getter overload for the same column,
                ' and the result is returned as a String instead of an ICode.
                Return Getter("ReviewStageCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewDueDate() As Date Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewDueDate
            Get
                Return Getter("ReviewDueDate")
            End Get
        End Property

        Public Overridable ReadOnly Property NomineeId() As Long Implements API.AwardInfo.IAwardNomineeReviewerView.NomineeId
            Get
                Return Getter("NomineeId")
            End Get
        End Property

        Public Overridable ReadOnly Property NomineeMasterCustomerId() As String Implements API.AwardInfo.IAwardNomineeReviewerView.NomineeMasterCustomerId
            Get
                Return Getter("NomineeMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property NomineeSubCustomerId() As Integer Implements API.AwardInfo.IAwardNomineeReviewerView.NomineeSubCustomerId
            Get
                Return Getter("NomineeSubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property NomineeLabelName() As String Implements API.AwardInfo.IAwardNomineeReviewerView.NomineeLabelName
            Get
                Return Getter("NomineeLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardId() As Long Implements API.AwardInfo.IAwardNomineeReviewerView.AwardId
            Get
                Return Getter("AwardId")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardName() As String Implements API.AwardInfo.IAwardNomineeReviewerView.AwardName
            Get
                Return Getter("AwardName")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardReviewerInstructions() As String Implements API.AwardInfo.IAwardNomineeReviewerView.AwardReviewerInstructions
            Get
                Return Getter("AwardReviewerInstructions")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardUsePointOfContactFlag() As Boolean Implements API.AwardInfo.IAwardNomineeReviewerView.AwardUsePointOfContactFlag
            Get
                Return Getter("AwardUsePointOfContactFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewProcessId() As Long Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewProcessId
            Get
                Return Getter("ReviewProcessId")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewStatusCode() As ICode Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewStatusCode
            Get
                Return Getter("ReviewStatusCode")
            End Get
        End Property

        Public ReadOnly Property ReviewStatusCodeString() As String
            Get
                ' Same pattern as ReviewStageCodeString, applied to the status code column.
                Return Getter("ReviewStatusCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewerMasterCustomerId() As String Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewerMasterCustomerId
            Get
                Return Getter("ReviewerMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewerSubCustomerId() As Integer Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewerSubCustomerId
            Get
                Return Getter("ReviewerSubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardReviewerId() As Long Implements API.AwardInfo.IAwardNomineeReviewerView.AwardReviewerId
            Get
                Return Getter("AwardReviewerId")
            End Get
        End Property

        ''' <summary>
        ''' The only property that reads a field instead of a column, so changing the underlying row
        ''' does not change it.
        ''' </summary>
        Public Overridable ReadOnly Property ReviewAverageScore() As Decimal Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewAverageScore
            Get
                Return _ReviewAverageScore
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewerInfo() As API.AwardInfo.IAwardNomineeReviewer Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewerInfo
            Get
                ' Returns the reviewer as an IAwardNomineeReviewer through Getter. Like
                ' ReviewAverageScore and the two String properties, it is not in the name list
                ' used by PropertyDescriptors.
                Return Getter("ReviewerInfo")
            End Get
        End Property

        ''' <summary>
        ''' The only property with a setter. Assignments go through Setter under the same column
        ''' name that Getter reads.
        ''' </summary>
        Public Overridable Property AwardQuestionsRequiredFlag() As Boolean Implements API.AwardInfo.IAwardNomineeReviewerView.AwardQuestionsRequiredFlag
            Get
                Return Getter("AwardQuestionsRequiredFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("AwardQuestionsRequiredFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property AwardAttachmentsRequiredFlag() As Boolean Implements API.AwardInfo.IAwardNomineeReviewerView.AwardAttachmentsRequiredFlag
            Get
                Return Getter("AwardAttachmentsRequiredFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewProcessBeginDate() As Date Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewProcessBeginDate
            Get
                Return Getter("ReviewProcessBeginDate")
            End Get
        End Property

        Public Overridable ReadOnly Property ReviewProcessEndDate() As Date Implements API.AwardInfo.IAwardNomineeReviewerView.ReviewProcessEndDate
            Get
                Return Getter("ReviewProcessEndDate")
            End Get
        End Property


        ''' <summary>
        ''' Returns the properties of the API type behind IAwardNomineeReviewerView, filtered to
        ''' those carrying BindableAttribute(True).
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Despite its name, this array is passed to Sort, so it sets the display order rather
            ' than removing anything. Dim with upper bound 19 gives 20 slots, indices 0 to 19,
            ' which is exactly the number of names assigned. Adding a twenty-first name means
            ' raising the bound to 20, or the assignment throws IndexOutOfRangeException.
            Dim excludedProps(19) As String
            Dim attributes(0) As Attribute
            excludedProps(0) = "NomineeReviewerId"
            excludedProps(1) = "ReviewStageCode"
            excludedProps(2) = "ReviewDueDate"
            excludedProps(3) = "NomineeId"
            excludedProps(4) = "NomineeMasterCustomerId"
            excludedProps(5) = "NomineeSubCustomerId"
            excludedProps(6) = "NomineeLabelName"
            excludedProps(7) = "AwardId"
            excludedProps(8) = "AwardName"
            excludedProps(9) = "AwardReviewerInstructions"
            excludedProps(10) = "AwardUsePointOfContactFlag"
            excludedProps(11) = "ReviewProcessId"
            excludedProps(12) = "ReviewStatusCode"
            excludedProps(13) = "ReviewerMasterCustomerId"
            excludedProps(14) = "ReviewerSubCustomerId"
            excludedProps(15) = "AwardReviewerId"
            excludedProps(16) = "AwardQuestionsRequiredFlag"
            excludedProps(17) = "AwardAttachmentsRequiredFlag"
            excludedProps(18) = "ReviewProcessBeginDate"
            excludedProps(19) = "ReviewProcessEndDate"
            ' A single-element filter, so only properties marked bindable are returned.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' For a PropertyDescriptorCollection, Sort with a name array puts the listed names
            ' first in array order. Every other descriptor follows in default order, so
            ' ReviewAverageScore and ReviewerInfo, if bindable, come after the 20 listed names.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardNomineeReviewerView)), attributes).Sort(excludedProps)
        End Function

    End Class

#End Region

End Namespace
