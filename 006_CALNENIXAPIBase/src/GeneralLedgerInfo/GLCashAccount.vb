Namespace GeneralLedgerInfo
''' <summary>
''' Cash account for a receipt type. Merchant, currency and default-flag editability all follow the
''' receipt type's flags and availability.
''' </summary>
<Serializable()> Public Class GLCashAccount
    Inherits Generated.GeneralLedgerInfo.GLCashAccount

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' Runs after the base row exists, because it reads the container and sets field states on
        ' the new row.
        SetRequiredProperties()

    End Sub

    Public Overrides Sub OnFillComplete()
        'Disable notification during FillComplete
        DisableNotifyPropertyChange = True
        MyBase.OnFillComplete()
        SetRequiredProperties()
        DisableNotifyPropertyChange = False
    End Sub

    Public Overrides Property MerchantId As String
        Get
            Return MyBase.MerchantId
        End Get
        Set(value As String)
            MyBase.MerchantId = value
            ' If merchant id is changed, clear out the Vendor ID as well,
            ' it needs to be re-calculated on next access.
            MyBase.Vendor = String.Empty
        End Set
    End Property

    Public Overrides Property Vendor As String
        Get
            ' Vendor relies on the merchant.
            ' Calculate it only if the merchant id is set.
            If String.IsNullOrEmpty(MyBase.Vendor) AndAlso Not ReceiptTypeInfo Is Nothing _
               AndAlso Not String.IsNullOrEmpty(ReceiptTypeInfo.PaymentHandlerString) _
               AndAlso Not String.IsNullOrEmpty(MerchantId) Then
                ' Vantiv is a special case: use the merchant id parameter.
                If ReceiptTypeInfo.PaymentHandlerString = "VANTIV" Then
                    MyBase.Vendor = [Global].InterfaceParameters.GetParamDetailValue(ReceiptTypeInfo.PaymentHandlerString, MerchantId, "MERCHANT ID")
                Else
                    MyBase.Vendor = [Global].InterfaceParameters.GetParamDetailValue(ReceiptTypeInfo.PaymentHandlerString, MerchantId, "VENDOR")
                End If
                ' With a handler and merchant set, an empty lookup falls back to the merchant id.
                ' The result is then non-empty and is not looked up again until MerchantId
                ' changes.
                If String.IsNullOrEmpty(MyBase.Vendor) Then
                    MyBase.Vendor = MerchantId
                End If
            End If
            Return MyBase.Vendor
        End Get
        Set(value As String)
            ' Never let it set, we calculate it and we do not trust UI to set.
        End Set
    End Property

    Public Overrides Property DebitAccount As Core.ICode
        Get
            Return MyBase.DebitAccount
        End Get
        Set(ByVal value As Core.ICode)
            Dim poEFTInfo As Core.BusinessObject = Nothing
            Dim poOrgUnit As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit = Nothing
            Dim sKey As String = String.Empty

            ' Get the Debit account Information from EFT
            poOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId)
            If Not poOrgUnit Is Nothing Then
                poEFTInfo = poOrgUnit.EftInfoList.FindObject("ReceiptTypeCodeString", ReceiptTypeCodeString)
                EFTBankProfileAssociatedReceiptTypeIssue.Assert(poEFTInfo IsNot Nothing, Me)

                ' Find an issue if it exists and Remove it from the Issue list
                If poEFTInfo IsNot Nothing Then
                    sKey = EFTBankProfileAssociatedReceiptTypeIssue.GetKey(Me)
                    If ValidationIssues.Contains(sKey) Then
                        ValidationIssues.Remove(sKey)
                        Return
                    End If
                End If
            End If

            ' The value is stored only when the org unit is not cached, no EFT entry matches the
            ' receipt type, or no issue is held under its key. Otherwise the assignment returns
            ' early and is dropped.
            MyBase.DebitAccount = value
        End Set
    End Property

    ''' <summary>
    ''' The receipt type is taken from the container's parent first, then from ReceiptTypeInfo. With
    ''' neither, the merchant is optional and read-only, and both default flags are read-only.
    ''' </summary>
    Private Sub SetRequiredProperties()
        Dim bRequire As Boolean
        Dim sAvail As String = String.Empty

        ' Set the Required Info
        Dim param As CALNENIX.API.AccountingInfo.IARReceiptType = Nothing
        If Not Container Is Nothing AndAlso Not Container.ParentObject Is Nothing AndAlso TypeOf Container.ParentObject Is CALNENIX.API.AccountingInfo.IARReceiptType Then
            param = CType(Container.ParentObject, CALNENIX.API.AccountingInfo.IARReceiptType)
        ElseIf Not ReceiptTypeInfo Is Nothing Then
            param = ReceiptTypeInfo
        End If

        ' If Receipt Type available, inquire its data. 
        ' If Merchants are needed for Credit Card, eCheck or PayPal, set up its needs according to this.
        If Not param Is Nothing Then

            bRequire = param.CreditCardReceiptFlag OrElse param.eCheckReceiptFlag OrElse param.PayPalReceiptFlag

            sAvail = param.AvailabilityString
        End If

        MyBase.Required("CurrencyCode") = True
        MyBase.Required("MerchantId") = bRequire
        MyBase.ReadOnly("MerchantId") = Not bRequire
        If IsNewObjectFlag Then
            ' CurrencyCode is made writable before its default is assigned. Only new objects are
            ' defaulted to the organization's base currency.
            MyBase.ReadOnly("CurrencyCode") = False

            CurrencyCode = CurrencyCode.List(BaseCurrency).ToCodeObject
            ' Default the merchant when only one is available.
            If bRequire AndAlso Not ReceiptTypeInfo Is Nothing AndAlso ReceiptTypeInfo.Merchants.Count = 1 Then
                MerchantId = ReceiptTypeInfo.Merchants(0).InterfaceExt
            End If
        End If
        ' eCheck receipt types lock the currency. Every other case leaves it editable, including
        ' when there is no receipt type.
        MyBase.ReadOnly("CurrencyCode") = If(param Is Nothing OrElse Not param.eCheckReceiptFlag, False, True)
        ' DefaultFlag is editable only for availability other than empty, NONE or WEB.
        ' DefaultForWebFlag is editable only for availability other than empty, NONE or PERSONIFY.
        MyBase.ReadOnly("DefaultFlag") = If(String.IsNullOrEmpty(sAvail) OrElse CALNENIX.Common.Utilities.StringsEqual(sAvail, "NONE") OrElse CALNENIX.Common.Utilities.StringsEqual(sAvail, "WEB"), True, False)
        MyBase.ReadOnly("DefaultForWebFlag") = If(String.IsNullOrEmpty(sAvail) OrElse CALNENIX.Common.Utilities.StringsEqual(sAvail, "NONE") OrElse CALNENIX.Common.Utilities.StringsEqual(sAvail, "PERSONIFY"), True, False)
    End Sub

    'Bug # 27955 Changes : Implemented
    Private ReadOnly Property BaseCurrency As String
        Get
            ' The organization comes from the business context's OrgId, not this row's
            ' OrganizationId.
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCode.Code
        End Get
    End Property

End Class
End Namespace
