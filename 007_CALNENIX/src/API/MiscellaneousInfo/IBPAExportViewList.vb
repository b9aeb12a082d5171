' A typed collection of IBPAExportView items. It offers typed indexing, adding, creating and
' removing, but declares no Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAExportViewList classes implement.
  ''' </summary>
  Public Interface IBPAExportViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so items come back typed as IBPAExportView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAExportView
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAExportView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAExportView
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAExportView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAExportView)
  End Interface
End Namespace
