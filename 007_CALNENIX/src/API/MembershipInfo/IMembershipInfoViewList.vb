' Declares the typed collection of membership order-line views. Fill loads it for one order line,
' and the indexer and list members return IMembershipInfoView.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipInfoViewList classes implement.
  ''' </summary>
  Public Interface IMembershipInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipInfoView
    ''' <summary>
    ''' Loads views for one order line. The Decimal line number matches
    ''' IMembershipInfoView.OrderLineNumber.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipInfoView
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipInfoView)
  End Interface
End Namespace
