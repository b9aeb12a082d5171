' Typed collection of ICustomerChapterHistory items with typed indexing, add, create and remove
' over IBusinessObjectCollection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerChapterHistories classes implement.
  ''' </summary>
  Public Interface ICustomerChapterHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name; callers holding the base type get the base member
    ''' instead.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerChapterHistory
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerChapterHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerChapterHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerChapterHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerChapterHistory)
  End Interface
End Namespace
