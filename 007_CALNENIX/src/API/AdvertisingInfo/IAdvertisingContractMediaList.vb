' Declares a typed collection of IAdvertisingContractMedia objects built on
' IBusinessObjectCollection, whose Fill overload takes five keys.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractMediaList classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractMediaList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes media(i) return IAdvertisingContractMedia, hiding any inherited
    ''' Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia
    ''' <summary>
    ''' The Fill arguments follow the same order in which IAdvertisingContractMedia declares these
    ''' properties; because the last three are all Strings, passing OrganizationId in the MediaCode
    ''' slot still compiles, so name the arguments (MediaCode:=...) when calling.
    ''' </summary>
    Overloads Sub Fill(ByVal ContractMediaId As Long, ByVal ContractId As Long, ByVal MediaCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia)
  End Interface
End Namespace
