' Models one review-process step of an award program as a bindable business object whose stored
' values are read through the base class's Getter and written through Setter, keyed by column
' name. Each code-typed field comes in two forms: the ICode object, and a bindable string view
' that reads the same column in text form and writes by looking the text up in that code's list.
' Audit and concurrency values, the reviewer and question collections and the parent award are
' read-only here, and PropertyDescriptors gives binding code a fixed column order for seventeen
' stored fields.
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AwardInfo
<Serializable>
<System.ComponentModel.Description("Award Program Award Review Process")>
Public Class AwardProgramAwardReviewProcess
    Inherits BusinessObject
    Implements IAwardProgramAwardReviewProcess

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds an object owned by a collection but without a backing row, by passing Nothing as the
    ''' row to the base constructor.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow so that every Getter and Setter call below works on that row's
    ''' columns.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required for a Serializable class, handing the stored state
    ''' straight to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Names the collection type that holds objects of this class, so base-class code can create or
    ''' match the right container.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(AwardProgramAwardReviewProcessList)
        End Get
    End Property

    ''' <summary>
    ''' Each property in this region passes its own column name to Getter or Setter, so renaming a
    ''' property does not change the column it maps to.
    ''' </summary>
    Public Overridable Property AwardProgramAwardReviewProcessId As Long Implements IAwardProgramAwardReviewProcess.AwardProgramAwardReviewProcessId
        Get
            Return Getter("AwardProgramAwardReviewProcessId")
        End Get
        Set(Value As Long)
            Setter("AwardProgramAwardReviewProcessId", Value)
        End Set
    End Property
    Public Overridable Property OrganizationId As String Implements IAwardProgramAwardReviewProcess.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
    Public Overridable Property OrganizationUnitId As String Implements IAwardProgramAwardReviewProcess.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
    Public Overridable Property AwardId As Long Implements IAwardProgramAwardReviewProcess.AwardId
        Get
            Return Getter("AwardId")
        End Get
        Set(Value As Long)
            Setter("AwardId", Value)
        End Set
    End Property
    Public Overridable Property ReviewStageCode As ICode Implements IAwardProgramAwardReviewProcess.ReviewStageCode
        Get
            Return Getter("ReviewStageCode")
        End Get
        Set(Value As ICode)
            Setter("ReviewStageCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Shares the ReviewStageCode column with the property above; the True argument asks Getter for
    ''' the text form rather than the ICode object.
    ''' </summary>
    <System.ComponentModel.Bindable(True)>
    Public Property ReviewStageCodeString As String Implements IAwardProgramAwardReviewProcess.ReviewStageCodeString
        Get
            Return Getter("ReviewStageCode", True)
        End Get
        Set(Value As String)
            ' Looks up the list of the code currently held, so ReviewStageCode must already be
            ' non-Nothing or this throws NullReferenceException; the result is assigned through
            ' the ICode property, so it still goes through Setter.
            ReviewStageCode = ReviewStageCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property SortOrder As Integer Implements IAwardProgramAwardReviewProcess.SortOrder
        Get
            Return Getter("SortOrder")
        End Get
        Set(Value As Integer)
            Setter("SortOrder", Value)
        End Set
    End Property
    Public Overridable Property BeginDate As Date Implements IAwardProgramAwardReviewProcess.BeginDate
        Get
            Return Getter("BeginDate")
        End Get
        Set(Value As Date)
            Setter("BeginDate", Value)
        End Set
    End Property
    Public Overridable Property EndDate As Date Implements IAwardProgramAwardReviewProcess.EndDate
        Get
            Return Getter("EndDate")
        End Get
        Set(Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property
    Public Overridable Property ReviewerTypeCode As ICode Implements IAwardProgramAwardReviewProcess.ReviewerTypeCode
        Get
            Return Getter("ReviewerTypeCode")
        End Get
        Set(Value As ICode)
            Setter("ReviewerTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as ReviewStageCodeString, but for the ReviewerTypeCode column.
    ''' </summary>
    <System.ComponentModel.Bindable(True)>
    Public Property ReviewerTypeCodeString As String Implements IAwardProgramAwardReviewProcess.ReviewerTypeCodeString
        Get
            Return Getter("ReviewerTypeCode", True)
        End Get
        Set(Value As String)
            ' Relies on ReviewerTypeCode already holding a code, because its List supplies the
            ' entry matching Value.
            ReviewerTypeCode = ReviewerTypeCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property ReviewerApprovedForCode As ICode Implements IAwardProgramAwardReviewProcess.ReviewerApprovedForCode
        Get
            Return Getter("ReviewerApprovedForCode")
        End Get
        Set(Value As ICode)
            Setter("ReviewerApprovedForCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern again, for the ReviewerApprovedForCode column.
    ''' </summary>
    <System.ComponentModel.Bindable(True)>
    Public Property ReviewerApprovedForCodeString As String
        Get
            Return Getter("ReviewerApprovedForCode", True)
        End Get
        Set(Value As String)
            ' ReviewerApprovedForCode must be non-Nothing before this runs, since its own List
            ' resolves the new value.
            ReviewerApprovedForCode = ReviewerApprovedForCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property DefaultDaysToReview As Integer Implements IAwardProgramAwardReviewProcess.DefaultDaysToReview
        Get
            Return Getter("DefaultDaysToReview")
        End Get
        Set(Value As Integer)
            Setter("DefaultDaysToReview", Value)
        End Set
    End Property
    Public Overridable Property UseScoringQuestionsFlag As Boolean Implements IAwardProgramAwardReviewProcess.UseScoringQuestionsFlag
        Get
            Return Getter("UseScoringQuestionsFlag")
        End Get
        Set(Value As Boolean)
            Setter("UseScoringQuestionsFlag", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency properties from here on have no setter on this class, so callers
    ''' can only read the values held in their columns.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IAwardProgramAwardReviewProcess.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn As Date Implements IAwardProgramAwardReviewProcess.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements IAwardProgramAwardReviewProcess.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As Date Implements IAwardProgramAwardReviewProcess.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAwardProgramAwardReviewProcess.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Child and parent objects are read through Getter by name as well, and cannot be replaced
    ''' through this class.
    ''' </summary>
    Public Overridable ReadOnly Property Reviewers As IAwardProgramReviewers Implements IAwardProgramAwardReviewProcess.Reviewers
        Get
            Return Getter("Reviewers")
        End Get
    End Property
    Public Overridable ReadOnly Property AwardInfo As IAwardProgram Implements IAwardProgramAwardReviewProcess.AwardInfo
        Get
            Return Getter("AwardInfo")
        End Get
    End Property
    ''' <summary>
    ''' Friend, so only code in this assembly can assign it; until that happens FirstReviewer
    ''' returns Nothing.
    ''' </summary>
    Friend _FirstReviewer As IAwardProgramReviewer
    ''' <summary>
    ''' Unlike the other properties, this returns the field above and not a column value.
    ''' </summary>
    Public Overridable ReadOnly Property FirstReviewer As IAwardProgramReviewer Implements IAwardProgramAwardReviewProcess.FirstReviewer
        Get
            Return _FirstReviewer
        End Get
    End Property
    Public Overridable ReadOnly Property ReviewerQuestions As IAwardProgramAwardScoringQuestions Implements IAwardProgramAwardReviewProcess.ReviewerQuestions
        Get
            Return Getter("ReviewerQuestions")
        End Get
    End Property
#End Region

#Region "Methods"
    Public Overridable Function IsReviewerExists(MasterCustomerId As String, SubCustomerId As Integer) As Boolean Implements IAwardProgramAwardReviewProcess.IsReviewerExists
        Throw New NotImplementedException(" IsReviewerExists is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Shadows the base shared method so binding code asked for this type gets descriptors in the
    ''' order listed below.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pd As System.ComponentModel.PropertyDescriptorCollection
        ' Declaring properties(16) gives seventeen slots, indices 0 through 16, one for each name
        ' assigned below.
        Dim properties(16) As String
        Dim attributes(0) As Attribute
        properties(0) = "AwardProgramAwardReviewProcessId"
        properties(1) = "OrganizationId"
        properties(2) = "OrganizationUnitId"
        properties(3) = "AwardId"
        ' Code columns are listed by their ICode property names; the string views are not in this
        ' array.
        properties(4) = "ReviewStageCode"
        properties(5) = "SortOrder"
        properties(6) = "BeginDate"
        properties(7) = "EndDate"
        properties(8) = "ReviewerTypeCode"
        properties(9) = "ReviewerApprovedForCode"
        properties(10) = "DefaultDaysToReview"
        properties(11) = "UseScoringQuestionsFlag"
        properties(12) = "AddedBy"
        properties(13) = "AddedOn"
        properties(14) = "ChangedBy"
        properties(15) = "ChangedOn"
        properties(16) = "ConcurrencyId"
        ' The single attribute in the array is BindableAttribute(True), and it is passed as the
        ' filter to TypeCache.GetProperties.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Resolves the concrete API type registered for the interface rather than using this class
        ' directly, so a subclass registered for IAwardProgramAwardReviewProcess supplies the
        ' descriptors.
        pd = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAwardProgramAwardReviewProcess)), attributes)    ' Call this way to allow inheritance and caching
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection with these
        ' names first, in array order, and any other descriptors after them in the default order.
        Return pd.Sort(properties)   ' Call the method this way to allow the subclasses to override the behavior
    End Function
#End Region
End Class
End Namespace
