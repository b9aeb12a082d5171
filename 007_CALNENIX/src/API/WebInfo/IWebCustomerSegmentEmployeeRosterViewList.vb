' Declares a typed collection of roster rows: a default indexer, a seven-argument Fill, and typed
' Add, AddNew, CreateNew and Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSegmentEmployeeRosterViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerSegmentEmployeeRosterViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView
    ''' <summary>
    ''' Each argument shares its name and type with a roster view property. In order they are the
    ''' segment id, the organization and unit, the employer pair, and the employee pair.
    ''' </summary>
    Overloads Sub Fill(CustomerSegmentID As Long, OrganizationId As String, OrganizationUnitId As String, EmployerMasterCustomerId As String, EmployerSubCustomerId As Integer, MasterCustomerId As String, SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView)
  End Interface
End Namespace
