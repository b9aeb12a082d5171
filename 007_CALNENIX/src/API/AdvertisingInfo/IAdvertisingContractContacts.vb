' Declares a typed collection of IAdvertisingContractContact objects built on
' IBusinessObjectCollection, with a Fill overload keyed by a Long ContractContactId.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractContacts classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes contacts(i) return IAdvertisingContractContact and hides any
    ''' inherited Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact
    ''' <summary>
    ''' Overloads keeps this Long-keyed Fill beside any inherited Fill members.
    ''' </summary>
    Overloads Sub Fill(ByVal ContractContactId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact
  End Interface
End Namespace
