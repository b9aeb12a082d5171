Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPotentialOneclickDuplicates classes implement.
  ''' </summary>
  Public Interface ICustomerPotentialOneclickDuplicates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal DuplicateMasterCustomerId As String, ByVal DuplicateSubCustomerId As Integer)
  End Interface
End Namespace
