' Declares a typed collection of customer certification activities with a shadowed indexer, a
' Fill, and typed add, create and remove members.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerActivities classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity
    ''' <summary>
    ''' Fill takes seven key values: organization, unit, certification code, master and sub customer
    ''' id, application date and activity code. The codes are passed as strings while the item
    ''' exposes them as ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ApplicationDate As Date, ByVal CertificationActivityCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)
  End Interface
End Namespace
