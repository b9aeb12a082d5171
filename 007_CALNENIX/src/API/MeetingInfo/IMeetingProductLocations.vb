' Declares the typed collection contract for IMeetingProductLocation items, loaded by a product
' and customer pair, with schedule clearing and checking by product.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProductLocations classes implement.
  ''' </summary>
  Public Interface IMeetingProductLocations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    ''' <summary>
    ''' Loads by product and customer pair, the same three kinds of values that DeleteLocation
    ''' takes.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingProductLocation) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingProductLocation)
    Function DeleteLocation(ByVal ProductId As Long, ByVal FacilityCustomerId As String, ByVal FacilitySubCustomerId As Integer) As Boolean
    ''' <summary>
    ''' ClearAllSchedules and HaveSchedulesExist each take their own ProductId, so the signatures do
    ''' not tie them to the product passed to Fill.
    ''' </summary>
    Function ClearAllSchedules(ByVal ProductId As Long) As Boolean
    Function HaveSchedulesExist(ByVal ProductId As Long) As Boolean
  End Interface
End Namespace
