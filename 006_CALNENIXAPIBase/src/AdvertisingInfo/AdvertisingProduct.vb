' Extends the advertising product record with rules that tie it to its parent product and to that
' product's advertising media. On a new record, changing any of the four ad codes rebuilds the
' parent product code. For media that are neither issue- nor term-based, the quantity setters keep
' remaining-for-sale equal to sale minus sold. A change to the rate-card pricing flag goes through
' a confirmation issue and, once confirmed, is copied onto every pricing record of the parent's
' rate codes. Required and read-only state is set after fill and after a new row is built, with
' rebate products locked almost entirely.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.Utility
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports System.Runtime.Serialization
Imports System.Text

Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Common

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingProduct
        Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingProduct

#Region "Construct"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Private Members"

        ''' <summary>
        ''' Cache for the filtered per-issue list. The property creates it lazily, and each filter
        ''' call replaces it with the collection returned by GetCollection before adding matches.
        ''' </summary>
        Private _FilteredQtyByIssueViewList As IAdvertisingProductQuantityByIssueViewList
        ''' <summary>
        ''' Last product code this object wrote to the parent product, used by SetProductCode to
        ''' tell a generated code from one typed by the user.
        ''' </summary>
        Private _strProductCode As String = ""

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Limits the choices of the four ad code lookups to the associated product's type by
        ''' setting each code's ProductTypeCode parameter and refilling its list; with no associated
        ''' product the lists are left as they are.
        ''' </summary>
        Public Overrides Sub SetProductTypeCodeFilter()
            If IsNothing(AssociatedProductInfo) = False Then
                Dim _strProductTypeCode As String = ""
                _strProductTypeCode = AssociatedProductInfo.ProductTypeCodeString

                CType(Schema.Item("AdTypeCode"), CodePropertyInfo).Parameters("ProductTypeCode").Value = _strProductTypeCode
                Me.AdTypeCode.FillList()

                CType(Schema.Item("AdSizeCode"), CodePropertyInfo).Parameters("ProductTypeCode").Value = _strProductTypeCode
                Me.AdSizeCode.FillList()

                CType(Schema.Item("AdColorWebmediaCode"), CodePropertyInfo).Parameters("ProductTypeCode").Value = _strProductTypeCode
                Me.AdColorWebmediaCode.FillList()

                CType(Schema.Item("AdPremiumPositionCode"), CodePropertyInfo).Parameters("ProductTypeCode").Value = _strProductTypeCode
                Me.AdPremiumPositionCode.FillList()
            End If

        End Sub

#End Region

#Region "Default Implementation"

        Public Overrides Property AdTypeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdTypeCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.AdTypeCode = value

                ' Only new records regenerate the parent product code, so editing the codes on a
                ' saved product does not rename it.
                If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                    Me.SetProductCode()
                End If
            End Set
        End Property

        Public Overrides Property AdSizeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdSizeCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.AdSizeCode = value

                If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                    Me.SetProductCode()
                End If
            End Set
        End Property

        Public Overrides Property AdColorWebmediaCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdColorWebmediaCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.AdColorWebmediaCode = value

                If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                    Me.SetProductCode()
                End If
            End Set
        End Property

        Public Overrides Property AdPremiumPositionCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdPremiumPositionCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.AdPremiumPositionCode = value

                If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                    Me.SetProductCode()
                End If
            End Set
        End Property

        Public Overrides Property RestrictedSaleQuantity() As Long
            Get
                Return MyBase.RestrictedSaleQuantity
            End Get
            Set(ByVal value As Long)
                MyBase.RestrictedSaleQuantity = value

                'TASK 49774
                If Not Me.AssociatedProductInfo Is Nothing AndAlso IsNothing(Me.AssociatedProductInfo.AdvertisingMediaInfo) = False Then
                    ' For media that are neither ISSUE_BASED nor TERM_BASED the remaining quantity
                    ' is stored, so it is recomputed here. The field is unlocked just long enough
                    ' to write it and then locked again. Example: sale 10 with 3 sold stores 7.
                    Select Case Utilities.StringInArr(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, {"ISSUE_BASED", "TERM_BASED"})
                        Case False
                            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = False
                            Me.RestrictedRemainingForSaleQuantity = MyBase.RestrictedSaleQuantity - MyBase.RestrictedSoldQuantity
                            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = True
                    End Select
                End If

            End Set
        End Property

        Public Overrides Property RestrictedSoldQuantity() As Long
            Get
                Return MyBase.RestrictedSoldQuantity
            End Get
            Set(ByVal value As Long)
                MyBase.RestrictedSoldQuantity = value

                'TASK 49774
                If Not Me.AssociatedProductInfo Is Nothing AndAlso IsNothing(Me.AssociatedProductInfo.AdvertisingMediaInfo) = False Then
                    ' Same recomputation as in RestrictedSaleQuantity, so changing either operand
                    ' keeps remaining equal to sale minus sold; issue- and term-based media skip
                    ' it.
                    Select Case Utilities.StringInArr(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, {"ISSUE_BASED", "TERM_BASED"})
                        Case False
                            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = False
                            Me.RestrictedRemainingForSaleQuantity = MyBase.RestrictedSaleQuantity - MyBase.RestrictedSoldQuantity
                            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = True
                    End Select
                End If

            End Set
        End Property

        Public Overrides Property IncludeInPercentFeeFlag() As Boolean
            Get
                Return MyBase.IncludeInPercentFeeFlag
            End Get
            Set(ByVal Value As Boolean)
                ' The previous value is kept so a rejected change can be undone below.
                Dim blnPrev As Boolean = MyBase.IncludeInPercentFeeFlag
                MyBase.IncludeInPercentFeeFlag = Value

                Dim blnROOrig As Boolean = Me.ReadOnly("PercentFeeFlag")

                ' A product cannot be included in the percent fee while any of its rate codes is
                ' itself flagged as a percent fee. In that case the issue is raised and the flag
                ' reverts to its earlier value.
                If Value = True AndAlso Me.IsPercentFeeFlagOnRateCodesChecked() = True Then
                    IncludeInPercentFeeFlagIssue.Assert(True, Me)
                    MyBase.IncludeInPercentFeeFlag = blnPrev
                Else
                    IncludeInPercentFeeFlagIssue.Assert(False, Me)
                    ' Including the product forces PercentFeeFlag off; its read-only state is
                    ' lifted only for this write and restored afterwards.
                    If MyBase.IncludeInPercentFeeFlag = True Then
                        Me.ReadOnly("PercentFeeFlag") = False
                        MyBase.PercentFeeFlag = False
                        Me.ReadOnly("PercentFeeFlag") = blnROOrig
                    End If
                End If

                ' PercentFeeFlag is locked whenever the product is included in the percent fee,
                ' which keeps the two flags from both being set through the setters.
                Me.ReadOnly("PercentFeeFlag") = IncludeInPercentFeeFlag

            End Set

        End Property

        Public Overrides ReadOnly Property AssociatedParentProduct As String
            Get

                If Not Me.AssociatedProductInfo Is Nothing Then
                    Return Me.AssociatedProductInfo.ParentProduct
                Else
                    Return ""
                End If

            End Get

        End Property
        Public Overrides ReadOnly Property AssociatedProductCode As String
            Get

                If Not Me.AssociatedProductInfo Is Nothing Then
                    Return Me.AssociatedProductInfo.ProductCode
                Else
                    Return ""
                End If

            End Get
        End Property
        Public Overrides ReadOnly Property AssociatedProductShortName As String
            Get
                If Not Me.AssociatedProductInfo Is Nothing Then
                    Return Me.AssociatedProductInfo.ShortName
                Else
                    Return ""
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property AssociatedProductStatusCode As String
            Get
                If Not Me.AssociatedProductInfo Is Nothing Then
                    ' Returns the status description rather than its code string.
                    Return Me.AssociatedProductInfo.ProductStatusCode.Description
                Else
                    Return ""
                End If
            End Get
        End Property
        Public Overrides Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.InvoiceRuleCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.InvoiceRuleCode = value

                ' The issue is cleared first, so it stays cleared when there is no product or
                ' media to check against.
                InvalidInvoiceRuleCodeIssue.Assert(False, Me, "")

                If Not Me.AssociatedProductInfo Is Nothing AndAlso Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing Then
                    Dim blnIsIssueExists As Boolean = False
                    ' Allowed values are ORDER_DATE, CUSTOM, or the media's own invoice rule. Any
                    ' other value raises the issue with the media's rule as its text.
                    blnIsIssueExists = Not (Utilities.StringInArr(Me.InvoiceRuleCodeString, {"ORDER_DATE", "CUSTOM", Me.AssociatedProductInfo.AdvertisingMediaInfo.InvoiceRuleCodeString}))
                    InvalidInvoiceRuleCodeIssue.Assert(blnIsIssueExists, Me, Me.AssociatedProductInfo.AdvertisingMediaInfo.InvoiceRuleCodeString)
                End If

            End Set
        End Property

        Public Overrides Property UseAdvertisingRateCardPricingFlag() As Boolean
            Get
                Return MyBase.UseAdvertisingRateCardPricingFlag
            End Get
            Set(ByVal value As Boolean)
                Dim blnTemp As Boolean = MyBase.UseAdvertisingRateCardPricingFlag
                MyBase.UseAdvertisingRateCardPricingFlag = value

                ' Pricing records are reconciled only when the value actually changes, so setting
                ' the same value again raises no confirmation.
                If Not blnTemp = MyBase.UseAdvertisingRateCardPricingFlag Then
                    OnChangeUseAdvertisingRateCardPricingFlag()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property IsARestrictedSaleQuantityProduct As Boolean
            Get
                ' Zero or a negative sale quantity yields false.
                Return (Me.RestrictedSaleQuantity > 0)
            End Get
        End Property

        Public Overrides ReadOnly Property MediaIsIssueBased As Boolean
            Get
                ' Both media checks match on the media type code string; with no media info both
                ' return false.
                If Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing AndAlso Utilities.StringsEqual(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, "ISSUE_BASED") Then
                    Return True
                End If

                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property MediaIsTermBased As Boolean
            Get
                If Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing AndAlso Utilities.StringsEqual(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, "TERM_BASED") Then
                    Return True
                End If

                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property IsPremiumPositionProduct As Boolean
            Get
                ' True for any non-empty premium position code string.
                Return (Me.AdPremiumPositionCodeString.Length > 0)
            End Get
        End Property

        Public Overrides ReadOnly Property VolumeCodeList() As CALNENIX.API.Core.ICodeList
            Get
                ' Builds a new code object and queries its list, filtered by this product's id, on
                ' every read; nothing is cached.
                Dim _Code As ICode = New VolumeCode(Me.BusinessContext)
                _Code.Parameters.Add("ProductId", CStr(MyBase.ProductId), False)
                _Code.FillList()
                Return _Code.List
            End Get
        End Property

        Public Overrides ReadOnly Property SupplementCodeList() As CALNENIX.API.Core.ICodeList
            Get
                Dim _Code As ICode = New SupplementCode(Me.BusinessContext)
                _Code.Parameters.Add("ProductId", CStr(MyBase.ProductId), False)
                _Code.FillList()
                Return _Code.List
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()

            Dim oProduct As IProduct = Nothing
            ' The parent is used only when it is a product; otherwise the pricing check is
            ' skipped.
            If Not IsNothing(Me.ParentObject) AndAlso TypeOf Me.ParentObject Is IProduct Then
                oProduct = CType(Me.ParentObject, IProduct)
            End If

            ' Pricing records whose flag differs from this product's rate-card flag are handled
            ' with an empty message. That acts on a confirmation already answered without raising
            ' a new one.
            If Not oProduct Is Nothing AndAlso IsChangeablePricingExists(oProduct, Not MyBase.UseAdvertisingRateCardPricingFlag) Then
                RaiseIssueAndToggleRateCardFlags(oProduct, "")
            End If

            ' Raised when more has been sold than may be sold, for example a sale quantity of 5
            ' with 8 sold.
            InvalidRestrictedSaleQuantityIssue.Assert(Me.RestrictedSaleQuantity < Me.RestrictedSoldQuantity, Me, "RestrictedSaleQuantity")

            Dim blnIsRemainingInvalid As Boolean = False

            If Not Me.AssociatedProductInfo Is Nothing AndAlso Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing Then
                Select Case Utilities.StringInArr(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, {"ISSUE_BASED", "TERM_BASED"})
                    Case False
                        ' For media that are neither issue- nor term-based, the stored remaining
                        ' figure must equal sale minus sold; other media are not checked.
                        If Me.RestrictedRemainingForSaleQuantity <> Me.RestrictedSaleQuantity - Me.RestrictedSoldQuantity Then blnIsRemainingInvalid = True
                End Select
            End If

            InvalidRestrictedRemainingForSaleQuantityIssue.Assert(blnIsRemainingInvalid, Me, "RestrictedRemainingForSaleQuantity")

            ' A product without associated product info or media raises the media issue.
            Dim blnRates As Boolean = (Me.AssociatedProductInfo Is Nothing OrElse Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing)
            InvalidMediaIssue.Assert(blnRates, Me)

            ' The product may require a contract only if its media does; product true with media
            ' false raises the issue.
            Dim blnRC As Boolean = (Not Me.AssociatedProductInfo Is Nothing AndAlso Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing AndAlso (Me.AssociatedProductInfo.AdvertisingMediaInfo.RequiresContractFlag = False AndAlso Me.RequiresContractFlag = True))
            InvalidRequiresContractFlagIssue.Assert(blnRC, Me, "RequiresContractFlag")

        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            Me.SetRequiredFields()

            ' Rebate products get most fields locked. All other products mirror the percent fee
            ' lock and apply the restricted quantity locks.
            If Not Me.AssociatedProductInfo Is Nothing AndAlso Utilities.StringsEqual(Me.AssociatedProductInfo.ProductTypeCodeString, "REBATE") Then
                Me.SetReadOnlyForRebateProduct()
            Else
                Me.ReadOnly("PercentFeeFlag") = IncludeInPercentFeeFlag
                Me.SetReadOnlyRestrictedQuantityFields()
            End If

        End Sub

        ''' <summary>
        ''' Applies the same required and read-only state to a newly built row, without the rebate
        ''' branch that OnFillComplete has.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetRequiredFields()
            Me.ReadOnly("PercentFeeFlag") = IncludeInPercentFeeFlag

            Me.SetReadOnlyRestrictedQuantityFields()
        End Sub
#End Region

#Region "FilterQuantityByIssueVieList"

        Public Overrides ReadOnly Property FilteredAdvertisingProductQuantityByIssueViewList As IAdvertisingProductQuantityByIssueViewList

            Get
                ' Created on first read, and only when the record belongs to a container; until
                ' then it returns Nothing.
                If (_FilteredQtyByIssueViewList Is Nothing AndAlso Not Me.Container Is Nothing) Then
                    _FilteredQtyByIssueViewList = CType(Me.GetCollection(Enumerations.NamespaceEnum.AdvertisingInfo, "AdvertisingProductQuantityByIssueViewList"), IAdvertisingProductQuantityByIssueViewList)

                End If

                Return _FilteredQtyByIssueViewList

            End Get
        End Property

        ''' <summary>
        ''' Rebuilds the filtered per-issue list from the full list, and a row must match every
        ''' non-empty criterion. Empty strings and Date.MinValue mean no filter. For the two flag
        ''' filters, "Y" selects true and any other non-empty text selects false. The dates bound
        ''' the issue date inclusively.
        ''' </summary>
        Public Overrides Sub FilterAdvertisingProductQuantityByIssueViewList(ByVal Volume As String, ByVal SupplementSeq As String, _
            ByVal FromDate As Date, ByVal ToDate As Date, _
            ByVal FulFilled As String, ByVal AvailableForSale As String)

            Dim bOK As Boolean = True
            Dim bOKQFIs As Boolean
            Dim bOKQFfu As Boolean

            _FilteredQtyByIssueViewList = CType(Me.GetCollection(Enumerations.NamespaceEnum.AdvertisingInfo, "AdvertisingProductQuantityByIssueViewList"), IAdvertisingProductQuantityByIssueViewList)

            Dim _adv As IAdvertisingProductQuantityByIssueView

            For Each _adv In Me.AdvertisingProductQuantityByIssueViewList

                bOK = True

                ' Volume and SupplementSeq are converted from text for each row, so a non-numeric
                ' value makes CType throw.
                If Volume.Length > 0 AndAlso _adv.Volume <> CType(Volume, Decimal) Then
                    bOK = False
                End If

                If SupplementSeq.Length > 0 AndAlso _adv.SupplementSeq <> CType(SupplementSeq, Long) Then
                    bOK = False
                End If

                If FulFilled.Length > 0 Then
                    bOKQFfu = Utilities.StringsEqual(FulFilled, "Y")
                    If bOKQFfu <> _adv.IsFulfilledFlag Then
                        bOK = False
                    End If
                End If

                If AvailableForSale.Length > 0 Then
                    bOKQFIs = Utilities.StringsEqual(AvailableForSale, "Y")
                    If bOKQFIs <> _adv.HasQuantityAvailableForSale Then
                        bOK = False
                    End If
                End If

                ' Date.MinValue means no lower bound; otherwise issues dated before FromDate are
                ' excluded.
                If FromDate.Date <> Date.MinValue Then
                    If FromDate > _adv.IssueDate.Date Then
                        bOK = False
                    End If
                End If

                If ToDate.Date <> Date.MinValue Then
                    If ToDate < _adv.IssueDate.Date Then
                        bOK = False
                    End If
                End If

                If bOK = True Then
                    _FilteredQtyByIssueViewList.Add(_adv)
                End If

            Next

        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Locks every editable field of a rebate product, including the three restricted quantity
        ''' fields and both percent fee flags.
        ''' </summary>
        Private Sub SetReadOnlyForRebateProduct()
            Me.ReadOnly("InvoiceRuleCode") = True
            Me.ReadOnly("AdvertisingProduct") = True
            Me.ReadOnly("IncludeInPercentFeeFlag") = True
            Me.ReadOnly("PercentFeeFlag") = True
            Me.ReadOnly("UseAdvertisingRateCardPricingFlag") = True
            Me.ReadOnly("IncludeInPgPlanFlag") = True
            Me.ReadOnly("RestrictedSoldQuantity") = True
            Me.ReadOnly("RestrictedSaleQuantity") = True
            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = True
            Me.ReadOnly("RequiresContractFlag") = True
            Me.ReadOnly("ReportSortOrder") = True
        End Sub

        Private Function IsPercentFeeFlagOnRateCodesChecked() As Boolean
            ' True when the associated product has a rate code whose PercentFeeFlag is true; false
            ' when there is no associated product.
            Return Not Me.AssociatedProductInfo Is Nothing AndAlso Not CType(Me.AssociatedProductInfo.RateCodes, IBusinessObjectCollection).FindObject("PercentFeeFlag", True) Is Nothing
        End Function

        Private Sub SetRequiredFields()
            'Set Required fields
            If Not Me.AssociatedProductInfo Is Nothing Then
                ' AdTypeCode is required for every product type except the five listed. AdSizeCode
                ' is required only for the four display, sponsorship and insert types, and
                ' AdPremiumPositionCode only for POSITION_SURCHARGE. Without associated product
                ' info the required state is left unchanged.
                Me.Required("AdTypeCode") = Not Utilities.StringInArr(Me.AssociatedProductInfo.ProductTypeCodeString, {"BENEFIT", "PROGRAM_FEE", "SPONSORSHIP", "SHORT_RATE", "REBATE"})
                Me.Required("AdSizeCode") = Utilities.StringInArr(Me.AssociatedProductInfo.ProductTypeCodeString, {"PRINT_DISPLAY", "WEB_DISPLAY", "SPONSORSHIP", "INSERT"})
                Me.Required("AdPremiumPositionCode") = Utilities.StringsEqual(Me.AssociatedProductInfo.ProductTypeCodeString, "POSITION_SURCHARGE")
            End If

        End Sub

        Private Sub SetProductCode()
            Dim objProductCode As StringBuilder = Nothing

            Try
                Dim oProduct As IProduct = Nothing
                ' The parent product is reached through the container, and only when that
                ' container is an advertising product collection.
                If Not IsNothing(Me.Container) AndAlso TypeOf Me.Container Is IAdvertisingProducts AndAlso Not IsNothing(Me.Container.ParentObject) AndAlso TypeOf Me.Container.ParentObject Is IProduct Then
                    oProduct = CType(Me.Container.ParentObject, IProduct)
                End If

                If Not oProduct Is Nothing Then
                    objProductCode = New StringBuilder

                    objProductCode.Append(Me.AdTypeCodeString)
                    objProductCode.Append(Me.AdSizeCodeString)
                    objProductCode.Append(Me.AdColorWebmediaCodeString)
                    objProductCode.Append(Me.AdPremiumPositionCodeString)

                    ' The parent code is overwritten only when it is empty or still equals the
                    ' last code generated here, compared without case, so a code typed by the user
                    ' is kept. Example: ad type PRINT and size HALF with the other two codes empty
                    ' give PRINTHALF.
                    If Utilities.StringsEqual(oProduct.ProductCode.ToUpper, _strProductCode.ToUpper) OrElse oProduct.ProductCode.Length = 0 Then
                        oProduct.ProductCode = objProductCode.ToString.ToUpper
                        _strProductCode = oProduct.ProductCode
                    End If
                End If

            Finally
                objProductCode = Nothing
            End Try
        End Sub

        Private Sub OnChangeUseAdvertisingRateCardPricingFlag()
            Dim oProduct As IProduct = Nothing
            Dim _strIssue As String = ""

            ' The confirmation text is chosen by the direction of the change.
            If MyBase.UseAdvertisingRateCardPricingFlag = True Then
                _strIssue = "There are pricing records for this product not defined to use rate card pricing. Update pricing to use rate card pricing?"
            Else
                _strIssue = "There are pricing records for this product defined to use a rate card pricing. These will be updated to not use rate-card pricing. Proceed?"
            End If

            If Not IsNothing(Me.ParentObject) AndAlso TypeOf Me.ParentObject Is IProduct Then
                oProduct = CType(Me.ParentObject, IProduct)
            End If

            ' Confirmation is asked only when some pricing record still carries the opposite flag
            ' value.
            If Not oProduct Is Nothing AndAlso IsChangeablePricingExists(oProduct, Not MyBase.UseAdvertisingRateCardPricingFlag) Then
                RaiseIssueAndToggleRateCardFlags(oProduct, _strIssue)
            End If
        End Sub

        ''' <summary>
        ''' Drives the confirmation issue for rate-card pricing. With a message it removes any
        ''' existing issue and raises it again; without one it only reads the existing issue.
        ''' Nothing changes until a response is selected, and then the issue is removed. A non-Yes
        ''' answer to turning the flag off turns it back on. A Yes answer copies the product flag
        ''' onto every pricing record of the parent's rate codes.
        ''' </summary>
        Private Sub RaiseIssueAndToggleRateCardFlags(ByVal oProduct As IProduct, ByVal strIssueMessage As String)
            Dim blnYesString As Boolean = False
            Dim blnProductPricingAdded As Boolean = False
            Dim oIssue As Validation.IIssue = Nothing

            blnProductPricingAdded = False

            If Not Utilities.StringsEqual(strIssueMessage, "") Then
                oIssue = Me.ValidationIssues(ConfirmChangeOnPricingRelatedToProductIssue.GetKey(Me))
                If Not oIssue Is Nothing Then
                    Me.ValidationIssues.Remove(oIssue)
                End If
                ConfirmChangeOnPricingRelatedToProductIssue.Assert(True, Me, strIssueMessage)
            End If

            oIssue = Me.ValidationIssues(ConfirmChangeOnPricingRelatedToProductIssue.GetKey(Me))
            ' Yes is detected by comparing the selected response value with the value of the
            ' standard Yes response.
            blnYesString = (Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing AndAlso oIssue.Responses.SelectedResponse.Value = oIssue.Responses(Validation.StandardResponseEnum.Yes).Value)

            Dim oProductRateCode As IProductRateCode = Nothing
            Dim oProductPricing As IProductPricing = Nothing

            If Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then
                Me.ValidationIssues.Remove(oIssue)

                If blnYesString = False AndAlso MyBase.UseAdvertisingRateCardPricingFlag = False Then
                    MyBase.UseAdvertisingRateCardPricingFlag = True
                    Me.NotifyPropertyChanged("UseAdvertisingRateCardPricingFlag")
                ElseIf blnYesString = True Then
                    For Each oProductRateCode In oProduct.RateCodes
                        For Each oProductPricing In oProductRateCode.PricingList
                            If Not oProductPricing.UseAdvertisingRateCardPricingFlag = MyBase.UseAdvertisingRateCardPricingFlag Then
                                ' Each pricing record's flag is unlocked before the write, because
                                ' the lock set below may still be in place.
                                CType(oProductPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag") = False
                                oProductPricing.UseAdvertisingRateCardPricingFlag = MyBase.UseAdvertisingRateCardPricingFlag
                            End If

                            ' Pricing flags stay editable only while the product uses rate-card
                            ' pricing and are locked otherwise.
                            CType(oProductPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag") = Not MyBase.UseAdvertisingRateCardPricingFlag
                            blnProductPricingAdded = True
                        Next
                    Next
                End If

                ' When nothing was copied, because the answer was not Yes or there are no pricing
                ' records, the lock state is still applied to every record.
                If blnProductPricingAdded = False Then
                    For Each oProductRateCode In oProduct.RateCodes
                        For Each oProductPricing In oProductRateCode.PricingList
                            CType(oProductPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag") = Not MyBase.UseAdvertisingRateCardPricingFlag
                        Next
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns true at the first pricing record, across all rate codes, whose flag equals the
        ''' given value. The inner Exit For leaves the pricing loop, and the check after it leaves
        ''' the rate code loop. Without a product or pricing records the result is false.
        ''' </summary>
        Private Function IsChangeablePricingExists(ByVal oProduct As IProduct, ByVal boolRateCardPricingFlag As Boolean) As Boolean
            Dim blnPricingExists As Boolean = False

            If Not oProduct Is Nothing Then
                For Each oProductRateCode As IProductRateCode In oProduct.RateCodes
                    For Each oProductPricing As IProductPricing In oProductRateCode.PricingList
                        If oProductPricing.UseAdvertisingRateCardPricingFlag = boolRateCardPricingFlag Then
                            blnPricingExists = True
                            Exit For
                        End If
                    Next

                    If blnPricingExists = True Then
                        Exit For
                    End If
                Next
            End If

            Return blnPricingExists

        End Function

        Private Sub SetReadOnlyRestrictedQuantityFields()
            ' RestrictedSaleQuantity is locked only for term-based media. Sold and remaining are
            ' always locked, and remaining is written only by the quantity setters, which unlock
            ' it briefly.
            Me.ReadOnly("RestrictedSaleQuantity") = (Not Me.AssociatedProductInfo Is Nothing AndAlso Not Me.AssociatedProductInfo.AdvertisingMediaInfo Is Nothing AndAlso Utilities.StringsEqual(Me.AssociatedProductInfo.AdvertisingMediaInfo.MediaTypeCodeString, "TERM_BASED"))
            Me.ReadOnly("RestrictedSoldQuantity") = True
            Me.ReadOnly("RestrictedRemainingForSaleQuantity") = True
        End Sub

#End Region

    End Class

End Namespace
