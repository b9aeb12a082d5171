' Typed list contract for current meeting registration rows, plus a lookup for a meeting's
' sub-products.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebCurrMeetingRegistrationsViewList classes implement.
  ''' </summary>
  Public Interface ICalmedorWebCurrMeetingRegistrationsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows gives a typed indexer that returns the registration view row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView
    Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)
    ''' <summary>
    ''' Takes the ship-to customer, product code, parent product, order number and an Integer line
    ''' number. It returns a new list of the same type, so its result supports the same members.
    ''' </summary>
    Function GetSubProductsForAMeeting(ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal ProductCode As String, ByVal ParentProduct As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsViewList
  End Interface
End Namespace
