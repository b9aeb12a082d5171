' Read-only view of a registrant's order line that joins registrant name and employer, rate
' structure and rate code, attendance and transcript flags, grade, exam, program and course
' details, location, and two sets of dates. It also links to the full order detail and product.
' Every member is ReadOnly, so nothing can be written back through this interface.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailMeetingAttendanceView classes implement.
  ''' </summary>
  Public Interface IOrderDetailMeetingAttendanceView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property Productshortname() As String
    ReadOnly Property Parentshortname() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property AttendanceFlag() As Boolean
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Employer() As String
    ReadOnly Property Orderdate() As Date
    ''' <summary>
    ''' Balancedue is a String, not a Decimal, so it must be parsed before any arithmetic.
    ''' </summary>
    ReadOnly Property Balancedue() As String
    ''' <summary>
    ''' Ordernumber_lineno is a separate String beside OrderNumber and OrderLineNumber; use it as it
    ''' stands rather than assuming how it is built from them.
    ''' </summary>
    ReadOnly Property Ordernumber_lineno() As String
    ReadOnly Property Registrantid() As String
    ReadOnly Property Employerid() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property TranscriptCreatedFlag() As Boolean
    ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property GradeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExamID() As String
    ReadOnly Property ProgramID() As String
    ReadOnly Property CourseCode() As String
    ReadOnly Property ExamCode() As String
    ReadOnly Property ProgramTitle() As String
    ReadOnly Property LocationName() As String
    ReadOnly Property StartDate() As Date
    ReadOnly Property EndDate() As Date
    ReadOnly Property TestCode() As String
    ''' <summary>
    ''' MtgStartDate and MtgEndDate form a date pair that is distinct from StartDate and EndDate.
    ''' </summary>
    ReadOnly Property MtgStartDate() As Date
    ReadOnly Property MtgEndDate() As Date
  End Interface
End Namespace
