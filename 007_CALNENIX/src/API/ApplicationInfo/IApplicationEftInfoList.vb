' Declares the typed list of EFT setups with a five-argument Fill plus typed indexing, add, create
' and remove members.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEftInfoList classes implement.
  ''' </summary>
  Public Interface IApplicationEftInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEftInfo
    ''' <summary>
    ''' MaxRejectPaymentCollectionAttempts is the Integer second argument, between the organization
    ''' id and the unit id, so positional calls must follow that order.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal MaxRejectPaymentCollectionAttempts As Integer, ByVal OrganizationUnitId As String, ByVal CompanyNumber As String, ByVal ProfileCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEftInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEftInfo
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEftInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEftInfo)
  End Interface
End Namespace
