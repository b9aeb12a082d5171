' Typed collection of ICustomerBankAccountChooserView items whose Fill takes one Long, the same
' type as the view's CustomerEftInfoId.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBankAccountChooserViewList classes implement.
  ''' </summary>
  Public Interface ICustomerBankAccountChooserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so index lookups return the typed view.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerBankAccountChooserView
    Overloads Sub Fill(ByVal CustomerEftInfoId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBankAccountChooserView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerBankAccountChooserView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerBankAccountChooserView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBankAccountChooserView)
  End Interface
End Namespace
