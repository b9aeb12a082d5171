' Declares a typed collection of IAdvertisingAdColorWebmedia entries built on
' IBusinessObjectCollection, whose Fill overload takes the entry's string code.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAdColorWebmediaList classes implement.
  ''' </summary>
  Public Interface IAdvertisingAdColorWebmediaList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default with Shadows makes list(i) return IAdvertisingAdColorWebmedia, hiding any inherited
    ''' Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia
    ''' <summary>
    ''' The Fill key is a String, matching the type of AdColorWebmediaCode on the entry itself.
    ''' </summary>
    Overloads Sub Fill(ByVal AdColorWebmediaCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia)
  End Interface
End Namespace
