' Typed collection of customer point rows, adding Add, AddNew, CreateNew and Remove that take or
' return IExhibitionCustomerPoint.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomerPoints classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomerPoints
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads keeps these typed members beside any inherited members of the same name instead of
    ''' hiding them. Add returns an Integer.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint) As Integer
    Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint
    Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint)
  End Interface
End Namespace
