' Typed collection of exhibitor customers: Add returns an Integer, and AddNew, CreateNew and
' Remove are typed to IExhibitionCustomer.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomers classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed Item indexer is declared here, unlike several sibling collections.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer
    Overloads Sub Remove(Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)
  End Interface
End Namespace
