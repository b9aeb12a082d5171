' Contract for one questionnaire answer on a shopping cart item. It ties a question id, cart item,
' product and response sequence to the question text and to the answer as text, subcode and date.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemQuestionnaire classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemQuestionnaire
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationQuestionId() As Long
    Property WebShoppingCartItemId() As Long
    Property QuestionResponseSeq() As Integer
    Property ProductId() As Long
    Property QuestionText() As String
    Property AnswerText() As String
    Property AnswerSubcode() As String
    Property AnswerDate() As Date
    Property CustomerResponseDate() As Date
    Property UniqueId() As Long
    ''' <summary>
    ''' RateStructure is an ICode here, while the cart item stores its rate structure as a String.
    ''' </summary>
    Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
