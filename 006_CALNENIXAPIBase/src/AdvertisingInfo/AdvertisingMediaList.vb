' Adds media copying to the generated advertising media collection. CopyAdvertisingMedia adds a
' new media entry through AddNew. It sets the entry's code, class, description, type, invoice rule
' and linked product fields from the arguments, and its flag, publisher, due-date and page fields
' from a source media. It can then copy the source's ADV products through the new media's product
' collection, passing the pricing and GL account choices along. It can also copy the source's
' contacts inline. Products are always copied before contacts when both are requested.
Imports CALNENIX.API.BaseObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingMediaList
        Inherits Generated.AdvertisingInfo.AdvertisingMediaList

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingMediaList">AdvertisingMediaList</see>
        ''' </summary>
        ''' <param name="info">The SerializationInfo</param>
        ''' <param name="context">The StreamingContext</param>
        ''' <remarks>This deserialization constructor is required for .NET binary serialization support</remarks>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingMediaList">AdvertisingMediaList</see>
        ''' </summary>
        ''' <remarks>This constructor creates a new independent (root level) collection</remarks>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingMediaList">AdvertisingMediaList</see>
        ''' </summary>
        ''' <param name="OrgId">the identity of the parent organization (for an association object) or empty string (for a root collection object)</param>
        ''' <param name="OrgUnitId">the identity of the parent organization unit (for an association object) or empty string (for a root collection object)</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingMediaList">AdvertisingMediaList</see>
        ''' </summary>
        ''' <param name="Name">the Member Name of the object in the parent object</param>
        ''' <param name="ParentObject">the Parent Object</param>
        ''' <remarks>This constructor creates a new dependent (aggregate) collection</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Returns the new media, or Nothing without adding anything when oSourceMedia is Nothing.
        ''' CopyProductPricing and CopyProductGlAccounts have an effect only when CopyMediaProducts
        ''' is True, because only the product copy reads them.
        ''' </summary>
        Public Overrides Function CopyAdvertisingMedia(ByVal oSourceMedia As IAdvertisingMedia, ByVal MediaCode As String, ByVal MediaClassCode As String, ByVal Description As String, ByVal LinkedProductId As Integer, ByVal LinkedParentProduct As String, ByVal LinkedProductCode As String, ByVal LinkedProductShortName As String, ByVal LinkedProductSubsystem As String, ByVal MediaTypeCode As String, ByVal InvoiceRuleCode As String, ByVal CopyMediaProducts As Boolean, ByVal CopyProductPricing As Boolean, ByVal CopyProductGlAccounts As Boolean, ByVal CopyMediaContacts As Boolean) As IAdvertisingMedia
            Dim oNewMedia As IAdvertisingMedia = Nothing
            If oSourceMedia IsNot Nothing Then
                ' AddNew creates the entry inside this collection before any field is set.
                ' Properties not assigned below keep the values AddNew gave them.
                oNewMedia = Me.AddNew

                With oNewMedia
                    ' MediaCode, class code, description, media type code and invoice rule code
                    ' always come from the arguments. They are assigned even when blank, unlike
                    ' the linked product fields below.
                    .MediaCode = MediaCode
                    .MediaClassCode.Code = MediaClassCode
                    .Description = Description
                    .MediaTypeCode.Code = MediaTypeCode
                    .InvoiceRuleCode.Code = InvoiceRuleCode
                    ' LinkedProductId is set only for a positive id, so 0 leaves the AddNew value.
                    ' The four linked product strings likewise apply only when not Nothing and not
                    ' blank. A caller can therefore pass an id without codes, or codes without an
                    ' id.
                    If LinkedProductId > 0 Then
                        .LinkedProductId = LinkedProductId
                    End If
                    If Not Utilities.StringsEqual("", LinkedParentProduct) AndAlso LinkedParentProduct IsNot Nothing Then .LinkedParentProduct = LinkedParentProduct
                    If Not Utilities.StringsEqual("", LinkedProductCode) AndAlso LinkedProductCode IsNot Nothing Then .LinkedProductCode = LinkedProductCode
                    If Not Utilities.StringsEqual("", LinkedProductShortName) AndAlso LinkedProductShortName IsNot Nothing Then .LinkedProductShortName = LinkedProductShortName
                    If Not Utilities.StringsEqual("", LinkedProductSubsystem) AndAlso LinkedProductSubsystem IsNot Nothing Then .LinkedProductSubsystem = LinkedProductSubsystem
                    ' From ActiveFlag down, every value is taken from the source unchanged:
                    ' activity and contract flags, publisher customer ids, close and due dates,
                    ' page counts, the web ad lead days and the internet flag. The copy therefore
                    ' keeps the source's dates as they are, with no shifting.
                    .ActiveFlag = oSourceMedia.ActiveFlag
                    .AvailableToInvoiceDate = oSourceMedia.AvailableToInvoiceDate
                    .PublisherMasterCustomerId = oSourceMedia.PublisherMasterCustomerId
                    .PublisherSubCustomerId = oSourceMedia.PublisherSubCustomerId
                    .RequiresContractFlag = oSourceMedia.RequiresContractFlag
                    .AutoAddToNewContractFlag = oSourceMedia.AutoAddToNewContractFlag
                    .AdSpaceCloseDate = oSourceMedia.AdSpaceCloseDate
                    .DigitalFileDueDate = oSourceMedia.DigitalFileDueDate
                    .ArtDueDate = oSourceMedia.ArtDueDate
                    .CopyDueDate = oSourceMedia.CopyDueDate
                    .CameraReadyDueDate = oSourceMedia.CameraReadyDueDate
                    .Pages = oSourceMedia.Pages
                    .StartPage = oSourceMedia.StartPage
                    .AdvertisingPages = oSourceMedia.AdvertisingPages
                    .DaysBeforeStartWebAdMaterialDue = oSourceMedia.DaysBeforeStartWebAdMaterialDue
                    .AdvertisingDisplayAdPages = oSourceMedia.AdvertisingDisplayAdPages
                    .InternetMediaFlag = oSourceMedia.InternetMediaFlag
                End With

                ' This must run after the With block. CopyAdvertisingMediaProducts passes the new
                ' media's MediaCode to every CopyProduct call, and that code is assigned above.
                If CopyMediaProducts Then
                    CopyAdvertisingMediaProducts(oNewMedia, oSourceMedia, CopyProductPricing, CopyProductGlAccounts)
                End If

                If CopyMediaContacts Then
                    Dim oContact As IAdvertisingMediaContact = Nothing
                    Dim oSourceContact As IAdvertisingMediaContact
                    ' One new contact is added for each source contact, with no filtering, so an
                    ' empty source list adds none.
                    For Each oSourceContact In oSourceMedia.Contacts
                        oContact = oNewMedia.Contacts.AddNew()
                        With oContact
                            ' Each contact takes the new media's MediaCode rather than the
                            ' source's, so the copies refer to the new media. The other seven
                            ' fields are taken from the source contact.
                            .MediaCode = oNewMedia.MediaCode
                            .ContactTypeCode = oSourceContact.ContactTypeCode
                            .ContactCompany = oSourceContact.ContactCompany
                            .ContactEmailAddress = oSourceContact.ContactEmailAddress
                            .ContactFax = oSourceContact.ContactFax
                            .ContactName = oSourceContact.ContactName
                            .ContactPhone = oSourceContact.ContactPhone
                            .ContactTitle = oSourceContact.ContactTitle
                        End With
                    Next oSourceContact

                End If
            End If
            Return oNewMedia
        End Function

        ''' <summary>
        ''' Copies each source product whose SubsystemString is "ADV" into the new media's product
        ''' collection, making one CopyProduct call per such product. Products from other subsystems
        ''' are not copied.
        ''' </summary>
        Private Sub CopyAdvertisingMediaProducts(ByVal oAdvertisingMedia As IAdvertisingMedia, ByVal oAdvertisingMediaSource As IAdvertisingMedia, ByVal CopyProductPricing As Boolean, ByVal CopyProductGlAccounts As Boolean)
            Dim ProductCount As Integer
            ' oProducts is the product collection of the new media, not the source. Every
            ' CopyProduct call below goes through it, so the copies are attached to the new media.
            Dim oProducts As IProducts = oAdvertisingMedia.AdvertisingProductsInfo
            Dim oSource As IProduct
            For Each oSource In oAdvertisingMediaSource.AdvertisingProductsInfo
                ' For each ADV product, the call also reads oSource.AdvertisingProduct for the
                ' invoice rule and four flags, so every ADV product in the source needs that
                ' object.
                If oSource.SubsystemString = "ADV" Then
                    ' The arguments pair the new media's code with the source product's codes,
                    ' names, dates, class, type, ad attributes and advertising flags.
                    ' CopyProductPricing fills one flag position. CopyProductGlAccounts fills two:
                    ' once negated and once as given. So exactly one of those two positions is
                    ' True; for example, CopyProductGlAccounts = False passes True in the first
                    ' and False in the second. All other flags are fixed, and
                    ' SubscriptionMedia.Order is the subscription media value.
                    ProductCount = oProducts.CopyProduct _
                        (oSource, _
                         oAdvertisingMedia.MediaCode, _
                         oSource.ProductCode, _
                         oSource.ShortName, _
                         oSource.LongName, _
                         oSource.ProductStatusDate, _
                         oSource.ExpirationDate, _
                         oSource.ProductClassCodeString, _
                         oSource.AvailableDate, _
                         CopyProductPricing, _
                         False, _
                            False, _
                            False, _
                            False, _
                            False, _
                            False, _
                            Not CopyProductGlAccounts, _
                            False, _
                            CopyProductGlAccounts, _
                            False, _
                            False, _
                            False, _
                            Nothing, _
                            Nothing, _
                            Nothing, _
                            False, _
                            False, _
                            oSource.ProductTypeCodeString, _
                            oSource.AdType, _
                            oSource.AdSize, _
                            oSource.AdColorWeb, _
                            oSource.AdPremiumPosition, _
                            oSource.AdvertisingProduct.InvoiceRuleCodeString, _
                            oSource.MembersOnlyFlag, _
                            oSource.EligibleForCommissionFlag, _
                            oSource.EligibleForAgencyCommissionFlag, _
                            oSource.AdvertisingProduct.RequiresContractFlag, _
                            oSource.AdvertisingProduct.IncludeInPercentFeeFlag, _
                            oSource.AdvertisingProduct.UseAdvertisingRateCardPricingFlag, _
                            oSource.AdvertisingProduct.PercentFeeFlag, _
                            False, _
                            SubscriptionMedia.Order, _
                            False, _
                            False, _
                            False, _
                            False,
                            Nothing,
                            Nothing,
                            False,
                            False,
                            False,
                            False)
                End If
            Next

        End Sub
    End Class

End Namespace
