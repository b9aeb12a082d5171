' Declares the typed collection of membership product views. Fill loads it by a String product id,
' and the indexer and list members use IMembershipProductView.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProductViewList classes implement.
  ''' </summary>
  Public Interface IMembershipProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipProductView
    ''' <summary>
    ''' Takes the product id as a String, the same type as IMembershipProductView.ProductId.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipProductView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipProductView
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipProductView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipProductView)
  End Interface
End Namespace
