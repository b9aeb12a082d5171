' Declares a typed collection of employment entries: a default indexer, a Fill keyed by the
' person's and the related customer's pairs, and typed Add, AddNew, CreateNew and Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerEmploymentInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerEmploymentInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoView
    ''' <summary>
    ''' Int32 is the same type as Integer, so these arguments match SubCustomerId and
    ''' RelatedSubCustomerId on the view; the two strings match the master ids.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal RelatedMasterCustomerId As String, ByVal RelatedSubCustomerId As Int32)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoView)
  End Interface
End Namespace
