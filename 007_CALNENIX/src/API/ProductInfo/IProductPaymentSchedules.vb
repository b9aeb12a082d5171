' Declares a typed collection of IProductPaymentSchedule items.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductPaymentSchedules classes implement.
  ''' </summary>
  Public Interface IProductPaymentSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes both a product id and a due date, the same pair of values the element exposes as
    ''' ProductId and DueDate.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal DueDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductPaymentSchedule) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductPaymentSchedule
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductPaymentSchedule
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductPaymentSchedule)
    ''' <summary>
    ''' Default Shadows Item hides the base indexer by name, so indexing an IProductPaymentSchedules
    ''' reference returns the typed schedule entry.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductPaymentSchedule
  End Interface
End Namespace
