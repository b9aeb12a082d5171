Namespace Server.BusinessMessages.FileUploadDownload
  ''' <summary>
  ''' The server-side root folder a file is uploaded to. Callers use 0 for abstract submission
  ''' files and 15 for application resources.
  ''' </summary>
  Public Enum UploadResourceType
    AbstractSubmissionFile = 0
    AdvertisementResource
    AdvertisingInfo
    AP_MTG_PRODCLASSES_PRODCLASS_IMAGES
    ApplicationCode
    ApplicationIMSRoleImage
    ApplicationSubCode
    AwardNominationSupportingDoc
    CertificationImagesPath
    CustomerActivity
    CustomerCommitteeMinutes
    CustomerDataImagePath
    CustomerDataPrivatePath
    CustomerRelatedDocument
    Customer_Photos
    ApplicationResources = 15
    DigitalDelivery
    Document
    EmailStandardLetter
    EmailStandardLetterTemplates
    FRProcurement
    Images_User
    LBRY
    ListFile
    Product
    ProductFiles
    ProductOptionImage
    Products
    ProgramFile
    StandardLetter
  End Enum
End Namespace
