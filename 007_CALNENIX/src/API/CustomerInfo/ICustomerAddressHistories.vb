' Typed collection contract for address-history items, layered on IBusinessObjectCollection so
' callers get ICustomerAddressHistory elements instead of the base collection's types.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressHistories classes implement.
  ''' </summary>
  Public Interface ICustomerAddressHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so lookups by nIndex through this interface yield
    ''' ICustomerAddressHistory.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressHistory
    ''' <summary>
    ''' Takes the same Long type as ICustomerAddressHistory.CustomerAddressHistoryId.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerAddressHistoryId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressHistory)
  End Interface
End Namespace
