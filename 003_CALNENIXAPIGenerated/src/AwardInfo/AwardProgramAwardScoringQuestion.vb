' Defines a serializable business object for one scoring question record, keeping every value in
' the field store it inherits from BusinessObject. Each typed property reads through Getter and
' writes through Setter under a string key, so the key text, not the property name, decides which
' field is touched. Code-valued fields come in pairs: an ICode property, and a String companion
' that reads the text form and writes by resolving that text to a code object and assigning it
' through the typed property. The shared PropertyDescriptors function supplies the bindable
' properties in a fixed order for data binding.
Imports CALNENIX.API.Core

Namespace AwardInfo
''' <summary>
''' Serializable lets instances travel between Remoting client and server as the serialization
''' constructor below describes, and the Description text is what component-model tools show for the
''' type.
''' </summary>
<Serializable(), System.ComponentModel.Description("Award Program Award Scoring Question")>
Public Class AwardProgramAwardScoringQuestion
    Inherits BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion

#Region "Constructors"

    ''' <summary>
    ''' Constructor that creates an uninitialized object outside of a collection.
    ''' </summary>
    Public Sub New()
        ' Builds a standalone object with no container, though ContainerType still reports the
        ' collection class this type belongs in.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor that creates an uninitialized object within a collection.
    ''' </summary>
    ''' <param name="Container">The <see cref="T:AwardInfo.AwardProgramAwardScoringQuestions">business collection</see> this object is a member of.</param>
    Public Sub New(Container As IBusinessObjectCollection)
        ' Nothing is cast to DataRow so the call binds to the base overload taking a container and
        ' a row, and with no row the fields start uninitialized.
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    ''' <summary>
    ''' Constructor that populates the object within a collection from a database row.
    ''' </summary>
    ''' <param name="Container">The <see cref="T:AwardInfo.AwardProgramAwardScoringQuestions">business collection</see> this object is a member of.</param>
    ''' <param name="Row">The database row containing the field values.</param>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        ' The row is passed to the base class unchanged, and the mapping of its columns to the
        ' Getter keys used below is decided there.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructor supporting the Create operation only.  This creates an object with its field values initialized from a given schema.
    ''' </summary>
    ''' <param name="Schema">The <see cref="T:Schema">schema</see> containing the default values.</param>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor.
    ''' </summary>
    ''' <remarks>
    ''' <para>This is used when an object needs to be serialized between a Remoting client and server.
    ''' Note that the .NET serialization engine doesn't call class constructors when it 
    ''' serializes or deserializes an object, so logic in class constructors won't be
    ''' called when objects are passed between the Remoting client and server.</para>
    ''' <para>The usage of constructors in business objects is provided for use within
    ''' user code, but is explicitly not supported within the framework code.</para>
    ''' </remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the type of the <see cref="CALNENIX.API.Core.IBusinessObjectCollection">business collection</see> this object is contained in.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Tells the framework which collection class holds objects of this type, so it has to
            ' stay in step with that collection class.
            Return GetType(AwardProgramAwardScoringQuestions)
        End Get
    End Property

#Region "API Fields"

    <System.ComponentModel.Description("Award Program Award Scoring Question")> Public Overridable Property AwardProgramAwardScoringQuestionId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AwardProgramAwardScoringQuestionId
        Get
            ' CLng converts whatever Getter returns: a Nothing result becomes 0, while a value
            ' that cannot convert, such as DBNull, throws InvalidCastException.
            Return CLng(Getter("AwardProgramAwardScoringQuestionId"))
        End Get
        Set(Value As Long)
            ' The key string must match the getter's key exactly, or reads and writes would reach
            ' different fields.
            Setter("AwardProgramAwardScoringQuestionId", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Organization")> Public Overridable Property OrganizationId As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.OrganizationId
        Get
            ' CStr passes a Nothing result through as Nothing, so callers should allow a null
            ' string here.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Organization Unit")> Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Award")> Public Overridable Property AwardId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AwardId
        Get
            Return CLng(Getter("AwardId"))
        End Get
        Set(Value As Long)
            Setter("AwardId", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Review Stage")> Public Overridable Property ReviewStageCode As ICode Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.ReviewStageCode
        Get
            ' CType to ICode passes Nothing through but throws InvalidCastException if the stored
            ' value is some other type.
            Return CType(Getter("ReviewStageCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("ReviewStageCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Neither Overridable nor part of the interface, so this text form is reachable only through
    ''' the class type.
    ''' </summary>
    Public Property ReviewStageCodeString As String
        Get
            ' Reads the same ReviewStageCode key as the typed property, but through the Getter
            ' overload taking True, and returns that result as text.
            Return CStr(Getter("ReviewStageCode", True))
        End Get
        Set(Value As String)
            ' Resolves the text with List(Value).ToCodeObject() on the ICode member and assigns
            ' through the typed property, so the write ends in the same Setter call and key as a
            ' direct ICode assignment.
            ReviewStageCode = ReviewStageCode.List(Value).ToCodeObject()
        End Set
    End Property

    <System.ComponentModel.Description("Sort Order")> Public Overridable Property SortOrder As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.SortOrder
        Get
            Return CInt(Getter("SortOrder"))
        End Get
        Set(Value As Integer)
            Setter("SortOrder", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Question Type")> Public Overridable Property QuestionTypeCode As ICode Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.QuestionTypeCode
        Get
            Return CType(Getter("QuestionTypeCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("QuestionTypeCode", Value)
        End Set
    End Property
    Public Property QuestionTypeCodeString As String
        Get
            ' Same text read as ReviewStageCodeString, under the QuestionTypeCode key.
            Return CStr(Getter("QuestionTypeCode", True))
        End Get
        Set(Value As String)
            ' Writes through QuestionTypeCode so the value is stored as a code object, never as
            ' raw text.
            QuestionTypeCode = QuestionTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    <System.ComponentModel.Description("Description")> Public Overridable Property Description As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set(Value As String)
            Setter("Description", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Answer Required")> Public Overridable Property AnswerRequiredFlag As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AnswerRequiredFlag
        Get
            ' If Getter returns Nothing, CBool gives False, so an unset flag reads as not
            ' required.
            Return CBool(Getter("AnswerRequiredFlag"))
        End Get
        Set(Value As Boolean)
            Setter("AnswerRequiredFlag", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Answer Type")> Public Overridable Property AnswerTypeCode As ICode Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AnswerTypeCode
        Get
            Return CType(Getter("AnswerTypeCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AnswerTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the review stage and question type text properties, this one implements an interface
    ''' member, so callers holding only the interface can read or set the answer type by text.
    ''' </summary>
    Public Property AnswerTypeCodeString As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AnswerTypeCodeString
        Get
            Return CStr(Getter("AnswerTypeCode", True))
        End Get
        Set(Value As String)
            ' Resolves the text to an ICode and stores it through AnswerTypeCode, keeping one
            ' write path for both forms.
            AnswerTypeCode = AnswerTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    <System.ComponentModel.Description("Answer Type Validation")> Public Overridable Property AnswerValidationCode As ICode Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AnswerValidationCode
        Get
            Return CType(Getter("AnswerValidationCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AnswerValidationCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Also part of the interface, matching AnswerTypeCodeString in how it reads and writes.
    ''' </summary>
    Public Property AnswerValidationCodeString As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AnswerValidationCodeString
        Get
            Return CStr(Getter("AnswerValidationCode", True))
        End Get
        Set(Value As String)
            AnswerValidationCode = AnswerValidationCode.List(Value).ToCodeObject()
        End Set
    End Property

    <System.ComponentModel.Description("Default Answer Option")> Public Overridable Property DefaultAnswerSubcode As ICode Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.DefaultAnswerSubcode
        Get
            Return CType(Getter("DefaultAnswerSubcode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("DefaultAnswerSubcode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Like ReviewStageCodeString, this one is left out of the interface and is reachable only
    ''' through the class.
    ''' </summary>
    Public Property DefaultAnswerSubcodeString As String
        Get
            Return CStr(Getter("DefaultAnswerSubcode", True))
        End Get
        Set(Value As String)
            ' Goes through DefaultAnswerSubcode, so the stored value is the resolved code object.
            DefaultAnswerSubcode = DefaultAnswerSubcode.List(Value).ToCodeObject()
        End Set
    End Property

    <System.ComponentModel.Description("Maximum Characters")> Public Overridable Property MaxCharacterCount As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.MaxCharacterCount
        Get
            ' CInt turns a Nothing result into 0 and throws for a value it cannot convert.
            Return CInt(Getter("MaxCharacterCount"))
        End Get
        Set(Value As Integer)
            Setter("MaxCharacterCount", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Allow Multiple Responses")> Public Overridable Property AllowMultipleResponsesFlag As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AllowMultipleResponsesFlag
        Get
            ' Stored and read like the other flags, so a Nothing result reads as False.
            Return CBool(Getter("AllowMultipleResponsesFlag"))
        End Get
        Set(Value As Boolean)
            Setter("AllowMultipleResponsesFlag", Value)
        End Set
    End Property

    <System.ComponentModel.Description("Allow Comments with this answer")> Public Overridable Property AllowCommentsFlag As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AllowCommentsFlag
        Get
            Return CBool(Getter("AllowCommentsFlag"))
        End Get
        Set(Value As Boolean)
            Setter("AllowCommentsFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId have no setter in this class, so the
    ''' interface exposes them read-only and their values come only from whatever fills the field
    ''' store.
    ''' </summary>
    <System.ComponentModel.Description("Added By")> Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    <System.ComponentModel.Description("Added On")> Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AddedOn
        Get
            ' CDate of a Nothing result yields DateTime.MinValue rather than an error, whereas
            ' DBNull would throw.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    <System.ComponentModel.Description("Changed By")> Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    <System.ComponentModel.Description("Changed On")> Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    <System.ComponentModel.Description("ConcurrencyId")> Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    <System.ComponentModel.Description("Award Program Award Review Process")> Public Overridable Property AwardProgramAwardReviewProcessId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion.AwardProgramAwardReviewProcessId
        Get
            ' Declared after the audit fields and also placed last in OrderedList, so the binding
            ' order follows the declaration order.
            Return CLng(Getter("AwardProgramAwardReviewProcessId"))
        End Get
        Set(Value As Long)
            Setter("AwardProgramAwardReviewProcessId", Value)
        End Set
    End Property

#End Region

#End Region

''' <summary>
''' Shared, so callers can get the descriptor set without an instance, and each call rebuilds the
''' name list and queries the type cache again.
''' </summary>
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' These names fix the order of the bound properties and must match property names exactly. The
    ' String companion properties are not listed, so if the cache reports them as bindable they
    ' come after these names; a new field needs adding here to get a set position.
    Dim OrderedList As String() = {"AwardProgramAwardScoringQuestionId", "OrganizationId", "OrganizationUnitId", "AwardId", _
            "ReviewStageCode", "SortOrder", "QuestionTypeCode", "Description", "AnswerRequiredFlag", _
            "AnswerTypeCode", "AnswerValidationCode", "DefaultAnswerSubcode", "MaxCharacterCount", "AllowMultipleResponsesFlag", "AllowCommentsFlag", _
            "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
            "ConcurrencyId", "AwardProgramAwardReviewProcessId"}

    ' Looks up the API type registered for the interface, keeps only properties marked
    ' Bindable(True), then Sort returns a new collection with the listed names first, in array
    ' order.
    Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(OrderedList)

End Function

End Class
End Namespace
