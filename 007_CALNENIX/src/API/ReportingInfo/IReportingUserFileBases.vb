' Typed collection of IReportingUserFileBase items, layered over IBusinessObjectCollection. Fill
' takes the same three fields the item exposes, but SetupCode arrives as a String while the item
' holds it as an ICode.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserFileBases classes implement.
  ''' </summary>
  Public Interface IReportingUserFileBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited Item, so indexing returns the typed item without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserFileBase
    Overloads Sub Fill(ByVal Application As String, ByVal SetupCode As String, ByVal FileSeq As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFileBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserFileBase
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserFileBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFileBase)
  End Interface
End Namespace
