' Declares the typed collection contract for IReportingApplicationTable items over
' IBusinessObjectCollection, without a typed Item.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationTables classes implement.
  ''' </summary>
  Public Interface IReportingApplicationTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes Application and TableName, matching the element's two string properties of those
    ''' names.
    ''' </summary>
    Overloads Sub Fill(Application As String, TableName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationTable) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationTable
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationTable
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationTable)
  End Interface
End Namespace
