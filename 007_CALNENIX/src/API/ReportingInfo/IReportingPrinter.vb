' Describes a printer by name and UNC path, with an active flag, audit fields, and the user files
' and user setups reachable from it.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingPrinter classes implement.
  ''' </summary>
  Public Interface IReportingPrinter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PrinterName() As String
    Property PrinterUncPath() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' UserFiles and UserSetupList are read-only, so the collections cannot be replaced through
    ''' this interface.
    ''' </summary>
    ReadOnly Property UserFiles() As CALNENIX.API.ReportingInfo.IReportingUserFiles
    ReadOnly Property UserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList
  End Interface
End Namespace
