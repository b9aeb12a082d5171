' Declares a view of an advertisement in which every member is ReadOnly, so nothing can be written
' through it. It repeats the identity, type, category, material, file, media-section, party-id and
' text fields of IAdvertisement. Where IAdvertisement exposes customer objects, it offers
' plain-string AdvertiserLabelName and AgencyLabelName instead.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisermentsView classes implement.
  ''' </summary>
  Public Interface IAdvertisermentsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property AdvertisementId() As Long
    ReadOnly Property CustomerAdKeyId() As String
    ''' <summary>
    ''' As on IAdvertisement, each coded field comes as an ICode property paired with a String
    ''' property of the same stem.
    ''' </summary>
    ReadOnly Property AdvertisementTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AdvertisementTypeCodeString() As String
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property AdSearchKeyword() As String
    ReadOnly Property AdTagLine() As String
    ReadOnly Property AdCampaign() As String
    ReadOnly Property AdvertiserMasterCustomerId() As String
    ReadOnly Property AdvertiserSubCustomerId() As Integer
    ReadOnly Property AgencyMasterCustomerId() As String
    ReadOnly Property AgencySubCustomerId() As Integer
    ''' <summary>
    ''' ReceivedDate is declared As Date here and As DateTime on IAdvertisement; in Visual Basic
    ''' these are the same type, so values move between them unchanged.
    ''' </summary>
    ReadOnly Property ReceivedDate() As Date
    ReadOnly Property AdCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AdCategoryCodeString() As String
    ReadOnly Property AdSubject() As String
    ReadOnly Property AdCaption() As String
    ReadOnly Property MaterialTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MaterialTypeCodeString() As String
    ReadOnly Property ApplicationTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ApplicationTypeCodeString() As String
    ReadOnly Property FileTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FileTypeCodeString() As String
    ReadOnly Property FileSize() As String
    ReadOnly Property MediaSectionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MediaSectionCodeString() As String
    ''' <summary>
    ''' AdvertisementText is a String here, whereas the same name on IAdvertisement returns an
    ''' IAdvertisementText object, so code moving between the two must read that object's own
    ''' AdvertisementText property.
    ''' </summary>
    ReadOnly Property AdvertisementText() As String
    ReadOnly Property Description() As String
    ''' <summary>
    ''' Label names are plain strings, so reading them does not require an ICustomer object.
    ''' </summary>
    ReadOnly Property AgencyLabelName() As String
    ReadOnly Property AdvertiserLabelName() As String
  End Interface
End Namespace
