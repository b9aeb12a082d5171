' Declares the typed collection contract for IReportingPrinter items over
' IBusinessObjectCollection.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingPrinters classes implement.
  ''' </summary>
  Public Interface IReportingPrinters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingPrinter
    ''' <summary>
    ''' Fill takes one PrinterName string, matching the element's property of the same name, and
    ''' Overloads keeps any inherited Fill callable.
    ''' </summary>
    Overloads Sub Fill(ByVal PrinterName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingPrinter) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingPrinter
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingPrinter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingPrinter)
  End Interface
End Namespace
