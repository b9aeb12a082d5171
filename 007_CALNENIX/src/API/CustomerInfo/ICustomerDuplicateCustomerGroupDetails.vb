' Typed collection of duplicate group detail rows that narrows the base collection's indexer, add
' and remove members to ICustomerDuplicateCustomerGroupDetail.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateCustomerGroupDetails classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateCustomerGroupDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so reading by position through this interface yields a
    ''' detail row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail
    ''' <summary>
    ''' Fill takes all three values a detail row carries as keys: group id, master customer id and
    ''' sub customer id.
    ''' </summary>
    Overloads Sub Fill(ByVal DuplicateCustomerGroupId As Int64, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail
    ''' <summary>
    ''' AddNew and CreateNew both return a new detail, and the interface does not say which one also
    ''' places it in the collection.
    ''' </summary>
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail)
  End Interface
End Namespace
