' Declares a typed collection of ICustomerActivityOutlookMsg items that Fill loads by a Long
' message id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityOutlookMsgs classes implement.
  ''' </summary>
  Public Interface ICustomerActivityOutlookMsgs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes Item the indexer, so msgs(i) returns the typed item. Shadows hides the base
    ''' collection's Item by name rather than overloading it.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg
    Overloads Sub Fill(ByVal CustomerActivityMsgId As Long)
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg
  End Interface
End Namespace
