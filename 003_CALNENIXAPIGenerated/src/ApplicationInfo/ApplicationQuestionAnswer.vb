Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports System.Runtime.Serialization
Namespace ApplicationInfo
<Serializable> <System.ComponentModel.Description("Application Question Answer")>
Public Class ApplicationQuestionAnswer
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ApplicationQuestionAnswer"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        ' Creates an object tied to a container with no backing row, passing Nothing where the row
        ' would go.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Passes the row to the base object, which reads and writes the fields through Getter and
        ' Setter.
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' This is the deserialization constructor for the Serializable class. It forwards the
    ''' SerializationInfo to the base so the base can restore the field state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Global.System.Type
        Get
            ' Names the collection class paired with this object. Changing it affects any code
            ' that creates or checks the container through this property.
            Return GetType(Global.CALNENIX.API.Generated.ApplicationInfo.ApplicationQuestionAnswers)
        End Get
    End Property

    '''Application Question Answer ID -- Auto-generated ID field
    Public Overridable Property ApplicationQuestionAnswerId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ApplicationQuestionAnswerId
        Get
            ' If Getter returns Nothing, CLng yields 0. A DBNull value makes CLng throw
            ' InvalidCastException instead.
            Return CLng(Getter("ApplicationQuestionAnswerId"))
        End Get
        Set
            Setter("ApplicationQuestionAnswerId", Value)
        End Set
    End Property
    '''Applicaiton Product Question ID -- Auto-generated ID field
    Public Overridable Property ApplicationQuestionId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ApplicationQuestionId
        Get
            Return CLng(Getter("ApplicationQuestionId"))
        End Get
        Set
            Setter("ApplicationQuestionId", Value)
        End Set
    End Property
    '''Question Response Sequence -- questions can be responded to repeatedly
    Public Overridable Property QuestionResponseSeq() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.QuestionResponseSeq
        Get
            Return CLng(Getter("QuestionResponseSeq"))
        End Get
        Set
            Setter("QuestionResponseSeq", Value)
        End Set
    End Property
    '''Product Id
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ProductId
        Get
            Return CLng(Getter("ProductId"))
        End Get
        Set
            Setter("ProductId", Value)
        End Set
    End Property
    '''Master Customer Code
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.MasterCustomerId
        Get
            ' CStr of Nothing yields Nothing rather than an empty string, so callers must allow
            ' for a Nothing result.
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    '''A subordinate customer within the MasterCustomer family used to pay bills
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.SubCustomerId
        Get
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set
            Setter("SubCustomerId", Value)
        End Set
    End Property
    '''Legacy productSeq field
    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
        Set
            Setter("OrderNumber", Value)
        End Set
    End Property
    '''Legacy lineSeq field
    Public Overridable Property OrderLineNumber() As Decimal Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.OrderLineNumber
        Get
            Return CDec(Getter("OrderLineNumber"))
        End Get
        Set
            Setter("OrderLineNumber", Value)
        End Set
    End Property
    '''Some questions requests for dynamic answers we stored question text at the time of response
    Public Overridable Property QuestionText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.QuestionText
        Get
            Return CStr(Getter("QuestionText"))
        End Get
        Set
            Setter("QuestionText", Value)
        End Set
    End Property
    '''Some questions requests for dynamic answers we stored answers
    Public Overridable Property AnswerText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AnswerText
        Get
            Return CStr(Getter("AnswerText"))
        End Get
        Set
            Setter("AnswerText", Value)
        End Set
    End Property
    '''Some answers are store using Date Time question types for this case we will be storing AnswerDate
    '''Answer Type code is "DT"
    Public Overridable Property AnswerDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AnswerDate
        Get
            ' CDate of Nothing yields Date.MinValue, so an unset date cannot be told apart from
            ' that value here.
            Return CDate(Getter("AnswerDate"))
        End Get
        Set
            Setter("AnswerDate", Value)
        End Set
    End Property
    'Gets or sets the Response Date which corresponds to the with the ApplicationQuestionAnswer. This could be set or not set by customer
    Public Overridable Property CustomerResponseDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.CustomerResponseDate
        Get
            Return CDate(Getter("CustomerResponseDate"))
        End Get
        Set
            Setter("CustomerResponseDate", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets the added by.
    ''' </summary>
    ''' <value>The added by.</value>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the added on.
    ''' </summary>
    ''' <value>The added on.</value>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the changed by.
    ''' </summary>
    ''' <value>The changed by.</value>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the changed on.
    ''' </summary>
    ''' <value>The changed on.</value>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the concurrency id.
    ''' </summary>
    ''' <value>The concurrency id.</value>
    Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ConcurrencyId
        Get
            Return CStr(Getter("ConcurrencyId"))
        End Get
    End Property
    '''Sub Code Questions or in other words multiple choice questions the answer could be from a set of lists we sory code for answer
    '''Answer Type code is "MC" 'multiple choice
    Public Overridable Property AnswerSubcode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AnswerSubcode
        Get
            Return CStr(Getter("AnswerSubcode"))
        End Get
        Set
            Setter("AnswerSubcode", Value)
        End Set
    End Property
    '''Foreign key to Workflow object once business logic has run, the WorkflowId is assigned if necessary.
    Public Overridable Property WorkflowId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.WorkflowId
        Get
            Return CStr(Getter("WorkflowId"))
        End Get
        Set
            Setter("WorkflowId", Value)
        End Set
    End Property
    '''0..1 -- 0..* 
    ''' Used to link to PTRP
    Public Overridable ReadOnly Property ProductQuestion() As IApplicationProductQuestion Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ProductQuestion
        Get
            ' Getter returns Object, and CType fails at runtime if the stored value does not
            ' implement IApplicationProductQuestion.
            Return CType(Getter("ProductQuestion"), IApplicationProductQuestion)
        End Get
    End Property
    'Gets the question response. Same property as the ApplicationAnswer in the Application Layer. 
    Public Overridable ReadOnly Property QuestionResponse() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.QuestionResponse
        Get
            Return _QuestionResponse
        End Get
    End Property
    ''' <summary>
    ''' This value lives in a plain field, not in the base object's field store, so Setter never
    ''' sees it. It can only be assigned from within this assembly.
    ''' </summary>
    Friend _QuestionResponse As String = String.Empty

    Public Overridable ReadOnly Property ApplicationQuestionCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ApplicationQuestionCode
        Get
            Return _ApplicationQuestionCode
        End Get
    End Property
    Friend _ApplicationQuestionCode As String = String.Empty

    'Full PTRP selection id uniquely identifies the offering selected
    Public Overridable Property ProductUniqueId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ProductUniqueId
        Get
            Return CLng(Getter("ProductUniqueId"))
        End Get
        Set
            Setter("ProductUniqueId", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property IsLastRecord() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.IsLastRecord
        Get
            Return _IsLastRecord
        End Get
    End Property
    ''' <summary>
    ''' This field is not kept in the base object's field store and stays False until code in the
    ''' assembly sets it.
    ''' </summary>
    Friend _IsLastRecord As Boolean

    Public Overridable ReadOnly Property IsOnlyOneAnswerExists() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.IsOnlyOneAnswerExists
        Get
            Return _IsOnlyOneAnswerExists
        End Get
    End Property
    Friend _IsOnlyOneAnswerExists As Boolean
    Public Overridable ReadOnly Property QuestionDescription() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.QuestionDescription
        Get
            Return _QuestionDescription
        End Get
    End Property
    Friend _QuestionDescription As String = String.Empty


    Public Overridable Property RateStructure() As Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.RateStructure
        Get
            ' Getter returns Object, and CType fails at runtime if the stored value does not
            ' implement Core.ICode.
            Return CType(Getter("RateStructure"), Core.ICode)
        End Get
        Set
            Setter("RateStructure", Value)
        End Set
    End Property
    Public Property RateStructureString() As String
        Get
            Return CStr(Getter("RateStructure", True))
        End Get
        Set(ByVal Value As String)
            ' The string is resolved through the code list reached from the current RateStructure
            ' value, and the matching code object then replaces that value.
            RateStructure = RateStructure.List(Value).ToCodeObject
        End Set
    End Property

    '0..1 -- 0..1 -- 0..*
    Public Overridable ReadOnly Property ApplicationQuestionInfo() As IApplicationQuestion Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.ApplicationQuestionInfo
        Get
            Return CType(Getter("ApplicationQuestionInfo"), IApplicationQuestion)
        End Get
    End Property
    Public Overridable ReadOnly Property AnswerSubCodeDescription() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer.AnswerSubCodeDescription
        Get
            Return _AnswerSubCodeDescription
        End Get
    End Property
    Friend _AnswerSubCodeDescription As String = String.Empty

    Public Overloads Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        ' Names(20) declares 21 slots, 0 through 20, in Visual Basic, so adding a bound property
        ' means raising this upper bound as well as adding a Names entry.
        Dim Names(20) As String
        Dim Attribs(0) As System.Attribute
        ' These strings must match the property names exactly. Renaming a property without
        ' updating its entry here drops it from the ordered part of the list.
        Names(0) = "ApplicationQuestionAnswerId"
        Names(1) = "ApplicationQuestionId"
        Names(2) = "QuestionResponseSeq"
        Names(3) = "ProductId"
        Names(4) = "MasterCustomerId"
        Names(5) = "SubCustomerId"
        Names(6) = "OrderNumber"
        Names(7) = "OrderLineNumber"
        Names(8) = "QuestionText"
        Names(9) = "AnswerText"
        Names(10) = "AnswerDate"
        Names(11) = "CustomerResponseDate"
        Names(12) = "AddedBy"
        Names(13) = "AddedOn"
        Names(14) = "ChangedBy"
        Names(15) = "ChangedOn"
        Names(16) = "ConcurrencyId"
        Names(17) = "AnswerSubcode"
        Names(18) = "WorkflowId"
        Names(19) = "ProductUniqueId"
        ' Only RateStructure is listed. RateStructureString and the read-only fields held in
        ' Friend variables are not part of this ordered list.
        Names(20) = "RateStructure"
        ' This attribute array is the filter handed to GetProperties, so only descriptors matching
        ' Bindable(True) are meant to be returned.
        Attribs(0) = New Global.System.ComponentModel.BindableAttribute(True)
        ' Descriptors are looked up through the type mapped to the IApplicationQuestionAnswer
        ' interface rather than through GetType(Me), so the result depends on that mapping.
        Dim Descriptors As Global.System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer)), Attribs)
        ' PropertyDescriptorCollection.Sort puts the listed names first in array order, then the
        ' remaining descriptors alphabetically. Names with no matching descriptor are skipped.
        Return Descriptors.Sort(Names)
    End Function
End Class
End Namespace
