' Typed collection contract for employment view rows that declares typed indexing, AddNew and
' CreateNew, and no typed Add or Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSegEmploymentEmployeesInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebSegEmploymentEmployeesInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView
  End Interface
End Namespace
