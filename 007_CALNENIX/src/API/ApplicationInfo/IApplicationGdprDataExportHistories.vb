' Typed collection contract for data export history records. Besides indexed reads, Add, Remove,
' AddNew and CreateNew, it offers a Fill keyed by a string id.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataExportHistories classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataExportHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataExportHistory
    ''' <summary>
    ''' Fill takes a String id, matching the String type of ApplicationGdprDataExportHistoryId on
    ''' the item contract.
    ''' </summary>
    Overloads Sub Fill(ApplicationGdprDataExportHistoryId As String)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataExportHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataExportHistory
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataExportHistory
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataExportHistory)
  End Interface
End Namespace
