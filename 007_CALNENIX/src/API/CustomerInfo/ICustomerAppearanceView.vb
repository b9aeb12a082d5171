' Read-only record linking a customer to a product or abstract entry, named by TableName.
' Relation, grade, status and version codes are each exposed as an ICode and a matching string. It
' also carries start date, start time, offset and duration, and every member has only a getter.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAppearanceView classes implement.
  ''' </summary>
  Public Interface ICustomerAppearanceView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property TableName() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CusrelationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CusrelationCodeString() As String
    ReadOnly Property Evaluation() As String
    ''' <summary>
    ''' Int64 is the same type as Long, matching the ProductId parameter of
    ''' ICustomerAppearanceViewList.Fill.
    ''' </summary>
    ReadOnly Property ProductId() As Int64
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property LongName() As String
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductClassCodeString() As String
    ReadOnly Property StartDate() As DateTime
    ''' <summary>
    ''' StartTime is a full DateTime rather than a TimeSpan, so it carries a date part as well.
    ''' </summary>
    ReadOnly Property StartTime() As DateTime
    ReadOnly Property AbstractId() As Int64
    ReadOnly Property Title() As String
    ReadOnly Property GradeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property GradeCodeString() As String
    ReadOnly Property RelationStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RelationStatusCodeString() As String
    ReadOnly Property AbstractVersionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractVersionCodeString() As String
    ReadOnly Property StartTimeOffset() As Integer
    ReadOnly Property Duration() As Integer
  End Interface
End Namespace
