' Holds one award program question as a serializable business object whose column values are kept
' by the base class and reached by name through Getter and Setter. The only storage declared here
' is two Friend fields for the calculated properties. Each coded value is exposed twice: once as
' an ICode, and once as a String that reads with Getter's second argument set to True and writes
' by resolving the string to a code object. The shared PropertyDescriptors returns the bindable
' properties of the type mapped to IAwardProgramQuestion, in a fixed order of 19 column names.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo
''' <summary>
''' The Description attribute gives component-model tools a display name for the class, and
''' Serializable lets the whole object graph be serialized.
''' </summary>
<System.ComponentModel.Description("Award Program Question")> _
<Global.System.Serializable()> _
Public Class AwardProgramQuestion
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.AwardInfo.IAwardProgramQuestion

#Region "Class Level Fields"
  ''' <summary>
  ''' Starts as an empty string, and nothing in this class writes it, so any other value must be set
  ''' by code in the same assembly, since the field is Friend.
  ''' </summary>
  Friend _WebQuestionDescription As String = String.Empty
  ''' <summary>
  ''' Defaults to False, and like the field above it is changed only from outside this class.
  ''' </summary>
  Friend _IsValidationCodesRequired As Boolean

#End Region

#Region "Constructors"

  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so the object is bound to a container without existing row data.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

    MyBase.New(Schema)

  End Sub

  ''' <summary>
  ''' Serialization constructor that hands the stored state back to the base class when the object
  ''' is deserialized.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

  End Sub

#End Region

#Region " Public Overridable Properties "

  ''' <summary>
  ''' Tells the base class that collections of this object are AwardProgramQuestions.
  ''' </summary>
  Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(AwardProgramQuestions)
    End Get
  End Property

  Public Overridable Property OrganizationId() As String Implements IAwardProgramQuestion.OrganizationId
    Get
      ' CStr turns a Nothing result into Nothing, but a DBNull value from Getter would throw
      ' InvalidCastException, and the same applies to the other CStr getters.
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId() As String Implements IAwardProgramQuestion.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property AwardQuestionId() As Long Implements IAwardProgramQuestion.AwardQuestionId
    Get
      ' CLng turns a Nothing result into 0, so an unset id reads as 0, while DBNull throws.
      Return CLng(Getter("AwardQuestionId"))
    End Get
    Set(ByVal Value As Long)
      Setter("AwardQuestionId", Value)
    End Set
  End Property

  Public Overridable Property AwardId() As Long Implements IAwardProgramQuestion.AwardId
    Get
      Return CLng(Getter("AwardId"))
    End Get
    Set(ByVal Value As Long)
      Setter("AwardId", Value)
    End Set
  End Property

  Public Overridable Property SortOrder() As Long Implements IAwardProgramQuestion.SortOrder
    Get
      Return CLng(Getter("SortOrder"))
    End Get
    Set(ByVal Value As Long)
      Setter("SortOrder", Value)
    End Set
  End Property

  Public Overridable Property QuestionTypeCode() As CALNENIX.API.Core.ICode Implements IAwardProgramQuestion.QuestionTypeCode
    Get
      ' CType lets Nothing through but throws if the stored value is not an ICode.
      Return CType(Getter("QuestionTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("QuestionTypeCode", Value)
    End Set
  End Property

  Public Overridable Property Description() As String Implements IAwardProgramQuestion.Description
    Get
      Return CStr(Getter("Description"))
    End Get
    Set(ByVal Value As String)
      Setter("Description", Value)
    End Set
  End Property

  Public Overridable Property ResponseRequiredFlag() As Boolean Implements IAwardProgramQuestion.ResponseRequiredFlag
    Get
      ' CBool turns a Nothing result into False.
      Return CBool(Getter("ResponseRequiredFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("ResponseRequiredFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit and concurrency properties have no setter here, so their values come only from the
  ''' base object's stored data.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IAwardProgramQuestion.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IAwardProgramQuestion.AddedOn
    Get
      ' CDate turns Nothing into the minimum Date value, midnight on 1 January of year 1.
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IAwardProgramQuestion.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IAwardProgramQuestion.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAwardProgramQuestion.ConcurrencyId
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' The parent program is fetched by name through Getter like a column, and it can only be read.
  ''' </summary>
  Public Overridable ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram Implements IAwardProgramQuestion.AwardProgram
    Get
      Return CType(Getter("AwardProgram"), CALNENIX.API.AwardInfo.IAwardProgram)
    End Get
  End Property

  Public Overridable Property AnswerTypeCode() As CALNENIX.API.Core.ICode Implements IAwardProgramQuestion.AnswerTypeCode
    Get
      Return CType(Getter("AnswerTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("AnswerTypeCode", Value)
    End Set
  End Property

  Public Overridable Property AnswerValidationCode() As CALNENIX.API.Core.ICode Implements IAwardProgramQuestion.AnswerValidationCode
    Get
      Return CType(Getter("AnswerValidationCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("AnswerValidationCode", Value)
    End Set
  End Property

  Public Overridable Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode Implements IAwardProgramQuestion.DefaultAnswerSubcode
    Get
      Return CType(Getter("DefaultAnswerSubcode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("DefaultAnswerSubcode", Value)
    End Set
  End Property

  Public Overridable Property MaxCharactersCount() As Integer Implements IAwardProgramQuestion.MaxCharactersCount
    Get
      Return CInt(Getter("MaxCharactersCount"))
    End Get
    Set(ByVal Value As Integer)
      Setter("MaxCharactersCount", Value)
    End Set
  End Property

  Public Overridable Property AllowMultipleAnswersFlag() As Boolean Implements IAwardProgramQuestion.AllowMultipleAnswersFlag
    Get
      Return CBool(Getter("AllowMultipleAnswersFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("AllowMultipleAnswersFlag", Value)
    End Set
  End Property

  Public Overridable Property AllowCommentsFlag() As Boolean Implements IAwardProgramQuestion.AllowCommentsFlag
    Get
      Return CBool(Getter("AllowCommentsFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("AllowCommentsFlag", Value)
    End Set
  End Property

#End Region

#Region " Custom / Calculated Properties "
  ''' <summary>
  ''' Returns the Friend field, not a Getter value, so this value is not in the row and not in the
  ''' sort list below.
  ''' </summary>
  Public Overridable ReadOnly Property WebQuestionDescription() As String Implements IAwardProgramQuestion.WebQuestionDescription
    Get
      Return _WebQuestionDescription
    End Get
  End Property

  Public Overridable ReadOnly Property IsValidationCodesRequired() As Boolean Implements IAwardProgramQuestion.IsValidationCodesRequired
    Get
      Return _IsValidationCodesRequired
    End Get
  End Property

#End Region

#Region "Code - Decode  Properites"

  Public Property AnswerTypeCodeString() As String Implements IAwardProgramQuestion.AnswerTypeCodeString
    Get
      ' The True argument asks Getter for the stored value of AnswerTypeCode as a string, not the
      ' ICode object.
      Return CStr(Getter("AnswerTypeCode", True))
    End Get
    Set(ByVal Value As String)
      ' Looks up Value in the List reached through the current AnswerTypeCode and converts the
      ' entry with ToCodeObject. It then assigns the result through the AnswerTypeCode property,
      ' so the write still goes through Setter.
      AnswerTypeCode = AnswerTypeCode.List(Value).ToCodeObject
    End Set
  End Property
  Public Property AnswerValidationCodeString() As String Implements IAwardProgramQuestion.AnswerValidationCodeString
    Get
      Return CStr(Getter("AnswerValidationCode", True))
    End Get
    Set(ByVal Value As String)
      ' Same lookup pattern as AnswerTypeCodeString, applied to AnswerValidationCode.
      AnswerValidationCode = AnswerValidationCode.List(Value).ToCodeObject
    End Set
  End Property
  Public Property DefaultAnswerSubcodeString() As String Implements IAwardProgramQuestion.DefaultAnswerSubcodeString
    Get
      Return CStr(Getter("DefaultAnswerSubcode", True))
    End Get
    Set(ByVal Value As String)
      ' Same lookup pattern, applied to DefaultAnswerSubcode.
      DefaultAnswerSubcode = DefaultAnswerSubcode.List(Value).ToCodeObject
    End Set
  End Property

  Public Property QuestionTypeCodeString() As String Implements IAwardProgramQuestion.QuestionTypeCodeString
    Get
      Return CStr(Getter("QuestionTypeCode", True))
    End Get
    Set(ByVal Value As String)
      ' Same lookup pattern, applied to QuestionTypeCode.
      QuestionTypeCode = QuestionTypeCode.List(Value).ToCodeObject
    End Set
  End Property

#End Region

#Region "User Code"
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are upper bounds, so -1 + 19 gives an upper bound of 18, which is 19 slots
    ' indexed 0 to 18, one for each name below.
    Dim PropertySortOrder(-1 + 19) As String
    PropertySortOrder(0) = "OrganizationId"
    PropertySortOrder(1) = "OrganizationUnitId"
    PropertySortOrder(2) = "AwardQuestionId"
    PropertySortOrder(3) = "AwardId"
    PropertySortOrder(4) = "SortOrder"
    PropertySortOrder(5) = "QuestionTypeCode"
    PropertySortOrder(6) = "Description"
    PropertySortOrder(7) = "ResponseRequiredFlag"
    PropertySortOrder(8) = "AddedBy"
    PropertySortOrder(9) = "AddedOn"
    PropertySortOrder(10) = "ChangedBy"
    PropertySortOrder(11) = "ChangedOn"
    PropertySortOrder(12) = "ConcurrencyId"
    ' The order skips AwardProgram, the calculated properties and the String properties, so this
    ' array gives those names no position.
    PropertySortOrder(13) = "AnswerTypeCode"
    PropertySortOrder(14) = "AnswerValidationCode"
    PropertySortOrder(15) = "DefaultAnswerSubcode"
    PropertySortOrder(16) = "MaxCharactersCount"
    PropertySortOrder(17) = "AllowMultipleAnswersFlag"
    PropertySortOrder(18) = "AllowCommentsFlag"
    ' A one-element array (upper bound 0) holding the single filter attribute.
    Dim SelectableAttributes(-1 + 1) As Global.System.Attribute
    ' Only properties marked Bindable(True) are selected.
    SelectableAttributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' Resolves the concrete API type for IAwardProgramQuestion, reads its filtered properties from
    ' the type cache, and orders them by PropertySortOrder.
    Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAwardProgramQuestion)), SelectableAttributes).Sort(PropertySortOrder)
  End Function

#End Region
End Class
End Namespace
