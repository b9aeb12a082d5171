' Typed collection of match function detail rows, narrowing the base collection's members to
' ICustomerDuplicateMatchFunctionDetail.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMatchFunctionDetails classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMatchFunctionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail
    ''' <summary>
    ''' Fill takes a match function name and a sequence number, the same kinds of value a detail row
    ''' holds in MatchFunctionString and MatchSeq.
    ''' </summary>
    Overloads Sub Fill(ByVal MatchFunction As String, ByVal MatchSeq As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail
    ''' <summary>
    ''' CreateNew and AddNew both return a new detail row.
    ''' </summary>
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail)
  End Interface
End Namespace
