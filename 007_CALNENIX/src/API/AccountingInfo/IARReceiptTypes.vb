' Declares the typed collection of receipt types. It is filled by organization, unit and receipt
' type code, and it exposes a read-only card processing interface and a lookup of receipt type
' codes for a card number.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptTypes classes implement.
  ''' </summary>
  Public Interface IARReceiptTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ReceiptTypeCode As String)
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARReceiptType) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARReceiptType
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceiptType
    Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARReceiptType)
    ReadOnly Property CCProcessingInterface() As CALNENIX.API.Core.ICCProcessingInterface
    ''' <summary>
    ''' The lookup returns a String array, not IARReceiptType objects.
    ''' </summary>
    Function GetValidReceiptTypesForCreditCard(CreditCardNumber As string) As String()
    ''' <summary>
    ''' Item is declared last but is still the default property, so types(i) returns an
    ''' IARReceiptType.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceiptType
  End Interface
End Namespace
