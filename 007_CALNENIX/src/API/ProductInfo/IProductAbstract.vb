' Describes one abstract tied to a product: a Long AbstractId with a settable title and text, plus
' audit stamps and ConcurrencyId that are readable only.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductAbstract classes implement.
  ''' </summary>
  Public Interface IProductAbstract
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractId() As Long
    Property Title() As String
    Property AbstractText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
