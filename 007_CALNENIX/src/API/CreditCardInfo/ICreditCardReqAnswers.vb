' Typed collection contract for ICreditCardReqAnswer records: a shadowed Item indexer and typed
' Add, AddNew, CreateNew and Remove. It also adds a Fill overload that takes a single
' CreditCardReqAnswerId.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardReqAnswers classes implement.
  ''' </summary>
  Public Interface ICreditCardReqAnswers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' This Fill overload takes only the Long key, declared beside whatever Fill members the base
    ''' collection already has. It is the only member among these collection contracts that is keyed
    ''' on a record id.
    ''' </summary>
    Overloads Sub Fill(ByVal CreditCardReqAnswerId As Long)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer) As Integer
    Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer
    Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer)
  End Interface
End Namespace
