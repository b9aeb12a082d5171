' Declares the typed collection contract for procurement contacts on top of the general
' business-object collection, so adding, creating and removing all work with
' IFundRaisingProcurementContact.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementContacts classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces any inherited Item with one returning the contact type, so callers need no
    ''' cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact)
  End Interface
End Namespace
