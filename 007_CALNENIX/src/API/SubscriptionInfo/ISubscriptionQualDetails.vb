' Declares the typed collection of qualification detail records. Their element interface declares
' only SetSubscriptionQualDetailTypeCode beyond IBusinessObject.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualDetails classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetail
    ''' <summary>
    ''' The first four Fill parameters share the types of MasterCustomerId, SubCustomerId, ProductId
    ''' and QualificationDate on ISubscriptionQualMaster, whose Details property returns this
    ''' collection. The three section Strings follow them and can be swapped without a compile
    ''' error.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal QualificationDate As Date, ByVal QualificationSection As String, ByVal QualificationSectionCode As String, ByVal QualificationSectionSubCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetail
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetail)
  End Interface
End Namespace
