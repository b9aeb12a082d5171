' Describes a file entry for a reporting application within an organization and unit. It carries a
' sequence, type and print-style codes, a name and location, a printer, print and delete flags, a
' copy count, audit fields and a setup code.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserFile classes implement.
  ''' </summary>
  Public Interface IReportingUserFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property FileSeq() As Integer
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    Property FileName() As String
    Property FileLocation() As String
    Property PrinterName() As String
    Property PrintStyleCode() As CALNENIX.API.Core.ICode
    Property PrintStyleCodeString() As String
    ''' <summary>
    ''' PrintFlag, Copies and DeleteFlag have the same names and types as on IReportingJobFile.
    ''' </summary>
    Property PrintFlag() As Boolean
    Property Copies() As Integer
    Property DeleteFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SetupCode() As String
  End Interface
End Namespace
