' Typed collection contract for ICreditCardLevel2Info records. Add and AddNew are overloaded with
' typed signatures and CreateNew returns a typed item. No typed Item indexer or Remove is
' declared, so those members come only from the base collection.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardLevel2InfoList classes implement.
  ''' </summary>
  Public Interface ICreditCardLevel2InfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info) As Integer
    Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info
    Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info
  End Interface
End Namespace
