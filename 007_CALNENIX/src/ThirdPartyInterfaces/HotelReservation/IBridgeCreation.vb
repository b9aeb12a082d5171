Imports CALNENIX.API.Core

Namespace ThirdPartyInterfaces.HotelReservation
''' <summary>
''' All four CreateBridge overloads return Boolean. They differ in parameter count and types, so the
''' arguments passed decide which overload is called.
''' </summary>
Public Interface IBridgeCreation
    'Different iterations of call to create the bridge 
    'Based on Order Number and Order Line Number 
    Function CreateBridge(ByVal OrgID As String, _
                          ByVal OrgUnitID As String, _
                          ByVal OrderNumber As String, _
                          ByVal OrderLineNumber As Integer) As Boolean

    'Based on the Master and Sub-Customer Id Number
    Function CreateBridge(ByVal OrgID As String, _
                          ByVal OrgUnitID As String, _
                          ByVal MasterCustomerId As String, _
                          ByVal SubCustomerId As Integer, _
                          ByVal CustomerAddressId As Long, _
                          ByVal MeetingEventID As String, _
                          ByVal RegistrantTypeCode As String, _
                          ByVal OrderNumber As String, _
                          ByVal OrderLineNumber As Integer) As Boolean

    'Based on the information collected from the Hotel Enrollment Form
    Function CreateBridge(ByVal OrgID As String, _
                          ByVal OrgUnitID As String, _
                          ByVal MeetingEventID As String, _
                          ByVal FirstName As String, _
                          ByVal MiddleName As String, _
                          ByVal LastName As String, _
                          ByVal Address1 As String, _
                          ByVal Address2 As String, _
                          ByVal City As String, _
                          ByVal State As String, _
                          ByVal PostalCode As String, _
                          ByVal CountryCode As String, _
                          ByVal Phone As String, _
                          ByVal Fax As String, _
                          ByVal EMail As String, _
                          ByVal JobTitle As String, _
                          ByVal Employer As String, _
                          ByVal RegistrantTypeCode As String, _
                          ByVal OrderNumber As String, _
                          ByVal OrderLineNumber As Integer) As Boolean

    'Based on the information collected in the strong-type DTO too
    'Calling function will only need to pass one parameter and 
    'this will sove multiple call-lines during implementation

    Function CreateBridge(ByVal RegistrantDetails As RegistrantDetails) As Boolean

    'Based on the Meeting and the Order Detail -- which are BO ITEMS in the DB, 
    'this function resolves and returns the registarant type code
    Function GetRegistrantTypeCode(ByVal MeetingProduct As BusinessObject, ByVal OrderDetail As IBusinessObject) As String

End Interface
End Namespace
