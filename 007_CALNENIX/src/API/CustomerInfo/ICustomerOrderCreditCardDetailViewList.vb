' Declares a typed collection of order credit card detail views. Fill is keyed by organization and
' unit, master and sub customer ids, a card profile id and a receipt type code string. Add,
' AddNew, CreateNew and Remove take or return the typed view.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderCreditCardDetailViewList classes implement.
  ''' </summary>
  Public Interface ICustomerOrderCreditCardDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer, CustomerCreditCardProfileId As Long, ReceiptTypeCode As String)
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
  End Interface
End Namespace
