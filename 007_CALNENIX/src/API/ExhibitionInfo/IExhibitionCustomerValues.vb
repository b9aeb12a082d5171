' Typed collection of customer value rows, with a typed indexer, a Fill keyed by customer and
' organization, and typed Add, AddNew, CreateNew and Remove.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomerValues classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomerValues
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited Item, so indexing by Integer yields an IExhibitionCustomerValue
    ''' without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValue
    ''' <summary>
    ''' Fill takes the same four keys that each row carries: master id, sub id, organization id and
    ''' organization unit id.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValue) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValue
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValue
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValue)
  End Interface
End Namespace
