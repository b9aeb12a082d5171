' Typed collection of IReportingUserParameterBase items. Fill takes Application, SetupCode and
' ParameterName, the same fields the item exposes, with SetupCode as a String rather than the
' item's ICode.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserParameterBases classes implement.
  ''' </summary>
  Public Interface IReportingUserParameterBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so callers get the typed item without casting.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserParameterBase
    Overloads Sub Fill(ByVal Application As String, ByVal SetupCode As String, ByVal ParameterName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameterBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserParameterBase
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserParameterBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameterBase)
  End Interface
End Namespace
