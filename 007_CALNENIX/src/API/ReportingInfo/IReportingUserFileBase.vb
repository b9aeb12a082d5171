' Declares one file entry of a reporting setup: the application and setup code it belongs to, a
' sequence number, file type, name and location, and print options. The audit fields and
' ConcurrencyId are read-only, so callers cannot assign them through this interface.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserFileBase classes implement.
  ''' </summary>
  Public Interface IReportingUserFileBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property SetupCode() As CALNENIX.API.Core.ICode
    Property FileSeq() As Int32
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileName() As String
    Property FileLocation() As String
    Property PrinterName() As String
    Property PrintStyleCode() As CALNENIX.API.Core.ICode
    Property PrintFlag() As Boolean
    ''' <summary>
    ''' Copies is a Decimal, not an integer type, so the type itself does not rule out fractional
    ''' values.
    ''' </summary>
    Property Copies() As Decimal
    Property DeleteFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
