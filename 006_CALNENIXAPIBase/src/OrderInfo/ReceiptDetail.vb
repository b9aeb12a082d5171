' Holds one receipt's refund details for an order cancellation or return, and keeps the owning
' cancellation or return in step as refund amounts and check notes change. Setting PaymentAmount
' converts the requested refund into the order currency, working from the posted accounting
' transactions of the receipt's order lines. It then assigns ActualRefundAmount, which pushes the
' amount to the return in return mode or to the cancellation otherwise. Accounting receipts, order
' masters and customer addresses are loaded on demand through collections scoped by the
' Container's business context, so Container must be set before any of those lookups run. Check
' notes entered on one non-card receipt are copied to the owner's other non-card receipts and to
' the owner's comments.
Imports System.Collections.Specialized

Namespace OrderInfo
<Serializable()>
<ComponentModel.ListBindable(True)> _
<ComponentModel.ToolboxItem(False)> _
<ComponentModel.Bindable(True)> _
Public Class ReceiptDetail
    Implements CALNENIX.API.Core.ICancellationReceiptDetail
    Implements ComponentModel.INotifyPropertyChanged

#Region "Data Dictionary..."

    Private _ReceiptNo As Int64
    Private _PayorMasterCustomerID As String
    Private _PayorSubCustomerID As Integer
    Private _ReceiptDate As DateTime
    Private _ReceiptTypeCode As String
    Private _CurrencyCode As String
    Private _CurrentExchangeRate As Decimal
    Private _ExchangeRate As Decimal
    Private _ExchangeRateDate As DateTime
    Private _ActualAmountAvailable As Decimal
    Private _ActualRefundAmount As Decimal
    Private _ReceiptStatusCode As String
    Private _PayorName As String
    Private _CreditCardNo As String = String.Empty
    ''' <summary>
    ''' The expiry date starts at DateTime.MinValue and most card text fields start as String.Empty,
    ''' so they read as non-null before any assignment. Fields without an initializer keep their
    ''' type default, which is Nothing for strings.
    ''' </summary>
    Private _CCExpDate As DateTime = DateTime.MinValue
    Private _CCName As String = String.Empty
    Private _CCAddress As String = String.Empty
    Private _CCCity As String = String.Empty
    Private _CCState As String = String.Empty
    Private _CCPostalCode As String = String.Empty
    Private _CCCountryCode As String = String.Empty
    Private _CCSecurityNumber As Integer
    Private _CCAuthorization As String
    Private _CCRequestId As String = String.Empty
    Private _CCIssuerNumber As Integer
    Private _CCStartDate As DateTime
    Private _CCManualAuthFlag As Boolean
    Private _RefundToAddressID As Long
    Private _RefundToAddressTypeCode As String
    Private _CheckNumber As String
    Private _CheckNotes As String
    Private _IsCCReceipt As Boolean
    Private _IsPresettled As Boolean
    Private _IsCheckPreCut As Boolean
    Private _IsPayByCheck As Boolean
    ''' <summary>
    ''' GetActualAmountToApplyForReceipt and GetOrderExchangeRateForReceipt walk this set, cast each
    ''' entry to ReceiptOrderDetail and use only entries whose ReceiptNo equals this receipt's
    ''' number.
    ''' </summary>
    Private _ReceiptOrderDetails As CALNENIX.API.Core.ICancellationOrderReceiptDetails
    ''' <summary>
    ''' Two of the constructors set this field. Otherwise GetActualAmountToApplyForReceipt loads it
    ''' from the order number of the last matching receipt order detail, and once set it is kept for
    ''' later conversions.
    ''' </summary>
    Private _OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
    Private _PayorAddress As String
    Private _Cancellation As CALNENIX.API.Core.ICancellation
    Private _CCReceiptCountDescription As String
    ''' <summary>
    ''' This is True only while CheckNotes is copying notes to sibling receipt details. A re-entrant
    ''' call into this instance's setter during the copy then skips propagation.
    ''' </summary>
    Private _PreventRecursion As Boolean
    ''' <summary>
    ''' This defaults to True, so ActualRefundAmount changes are pushed to the owner and
    ''' PaymentAmount changes are checked and converted. Turn it off first when values must only be
    ''' stored, for example while loading a receipt.
    ''' </summary>
    Private _IsRecomputeRefundAmount As Boolean = True
    Private _OrderReturn As CALNENIX.API.Core.IReturn
    ''' <summary>
    ''' Only the constructors set this flag. It decides whether a refund change goes to OrderReturn
    ''' or to Cancellation.
    ''' </summary>
    Private _IsReturnMode As Boolean

    Public Overridable Property ReceiptNo As Int64 Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptNo
        Get
            Return _ReceiptNo
        End Get
        Set(ByVal value As Int64)
            _ReceiptNo = value
        End Set
    End Property

    Public Overridable Property PayorMasterCustomerID As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.PayorMasterCustomerID
        Get
            Return _PayorMasterCustomerID
        End Get
        Set(ByVal value As String)
            _PayorMasterCustomerID = value
        End Set
    End Property

    Public Overridable Property PayorSubCustomerID As Integer Implements CALNENIX.API.Core.ICancellationReceiptDetail.PayorSubCustomerID
        Get
            Return _PayorSubCustomerID
        End Get
        Set(ByVal value As Integer)
            _PayorSubCustomerID = value
        End Set
    End Property

    Public Overridable Property ReceiptDate As DateTime Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptDate
        Get
            Return _ReceiptDate
        End Get
        Set(ByVal value As DateTime)
            _ReceiptDate = value
        End Set
    End Property

    Public Overridable Property ReceiptTypeCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptTypeCode
        Get
            Return _ReceiptTypeCode
        End Get
        Set(ByVal value As String)
            _ReceiptTypeCode = value
        End Set
    End Property
    Public Overridable Property CurrencyCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CurrencyCode
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal value As String)
            _CurrencyCode = value
        End Set
    End Property
    Public Overridable Property CurrentExchangeRate As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.CurrentExchangeRate
        Get
            Return _CurrentExchangeRate
        End Get
        Set(ByVal value As Decimal)
            _CurrentExchangeRate = value
        End Set
    End Property
    Public Overridable Property ExchangeRate As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.ExchangeRate
        Get
            Return _ExchangeRate
        End Get
        Set(ByVal value As Decimal)
            _ExchangeRate = value
        End Set
    End Property

    Public Overridable Property ActualAmountAvailable As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.ActualAmountAvailable
        Get
            Return _ActualAmountAvailable
        End Get
        Set(ByVal value As Decimal)
            _ActualAmountAvailable = value
        End Set
    End Property

    Public Overridable Property ActualRefundAmount As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.ActualRefundAmount
        Get
            Return _ActualRefundAmount
        End Get
        Set(ByVal value As Decimal)
            ' Only a real change does anything, so assigning the current value again does not push
            ' it a second time. When IsRecomputeRefundAmount is False the value is stored without
            ' a push. Return mode needs OrderReturn to be set, and otherwise Cancellation must be
            ' set. The 0 and "RECEIPT" arguments are passed to the cancellation as given.
            If value <> _ActualRefundAmount Then
                _ActualRefundAmount = value
                If IsRecomputeRefundAmount Then
                    If _IsReturnMode Then
                        OrderReturn.UpdateRefundAmount(ReceiptNo, _ActualRefundAmount, True)
                    Else
                        Cancellation.UpdateRefundAmountForLines(0, ReceiptNo, _ActualRefundAmount, "RECEIPT")
                    End If
                End If
            End If
        End Set
    End Property
    Public Overridable Property ReceiptStatusCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptStatusCode
        Get
            Return _ReceiptStatusCode
        End Get
        Set(ByVal value As String)
            _ReceiptStatusCode = value
        End Set
    End Property

    Public Overridable Property PayorName As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.PayorName
        Get
            Return _PayorName
        End Get
        Set(ByVal value As String)
            _PayorName = value
        End Set
    End Property
    Public Overridable Property CreditCardNo As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CreditCardNo
        Get
            Return _CreditCardNo
        End Get
        Set(ByVal value As String)
            _CreditCardNo = value
        End Set
    End Property
    Public Overridable Property CCExpDate As DateTime Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCExpDate
        Get
            Return _CCExpDate
        End Get
        Set(ByVal value As DateTime)
            _CCExpDate = value
        End Set
    End Property
    Public Overridable Property CCName As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCName
        Get
            Return _CCName
        End Get
        Set(ByVal value As String)
            _CCName = value
        End Set
    End Property
    Public Overridable Property CCAddress As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCAddress
        Get
            Return _CCAddress
        End Get
        Set(ByVal value As String)
            _CCAddress = value
        End Set
    End Property
    Public Overridable Property CCCity As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCCity
        Get
            Return _CCCity
        End Get
        Set(ByVal value As String)
            _CCCity = value
        End Set
    End Property
    Public Overridable Property CCState As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCState
        Get
            Return _CCState
        End Get
        Set(ByVal value As String)
            If IsStateValid() Then
                _CCState = value
            End If
        End Set
    End Property
    Public Overridable Property CCPostalCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCPostalCode
        Get
            Return _CCPostalCode
        End Get
        Set(ByVal value As String)
            If IsPostalCodeValid() Then
                _CCPostalCode = value
            End If
        End Set
    End Property
    Public Overridable Property CCCountryCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCCountryCode
        Get
            Return _CCCountryCode
        End Get
        Set(ByVal value As String)
            If IsCountryCodeValid() Then
                _CCCountryCode = value
            End If
        End Set
    End Property
    Public Overridable Property RefundToAddressID As Long Implements CALNENIX.API.Core.ICancellationReceiptDetail.RefundToAddressID
        Get
            Return _RefundToAddressID
        End Get
        Set(ByVal value As Long)
            ' While the stored ID is still 0, the first assignment only stores it, so loading an
            ' existing receipt does no lookup. Every later assignment also refreshes PayorAddress
            ' through SetAddressInfo. That lookup filters on RefundToAddressTypeCode too, so set
            ' the type code before changing the ID. Assigning 0 later stores it and SetAddressInfo
            ' then does nothing.
            If _RefundToAddressID = 0 Then
                _RefundToAddressID = value
            Else
                _RefundToAddressID = value
                SetAddressInfo()
            End If
        End Set
    End Property

#Region ""

    Private Sub SetAddressInfo()
        ' The collection is built before the ID check and is scoped by Container's business
        ' context. It is filled by ReceiptNo, and the address search runs against the first loaded
        ' receipt's payer customer.
        Dim coll As CALNENIX.API.AccountingInfo.IARReceipts = CType(GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
        If Me.RefundToAddressID <> 0 Then
            coll.Fill(ReceiptNo)
            ' An address detail matches only when both the customer address ID and the address
            ' type code are equal to this receipt's values.
            Dim addressLookupFilterList As ListDictionary = New ListDictionary
            addressLookupFilterList.Add("CustomerAddressId", RefundToAddressID)
            addressLookupFilterList.Add("AddressTypeCode", RefundToAddressTypeCode)
            Dim objAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = CType(coll(0).PayorCustomer.AddressDetails.FindObject(addressLookupFilterList), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

            ' If the address is not among those already loaded, the payer's address details are
            ' reloaded once and searched again. If it is still not found, PayorAddress is left as
            ' it was.
            If objAddressDetail Is Nothing Then
                coll(0).PayorCustomer.AddressDetails.Fill(False, True, False)
                objAddressDetail = CType(coll(0).PayorCustomer.AddressDetails.FindObject(addressLookupFilterList), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            End If
            If objAddressDetail IsNot Nothing Then
                Me.PayorAddress = objAddressDetail.AddressLabel
            End If
        End If
    End Sub

#End Region

    Public Overridable Property RefundToAddressTypeCode As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.RefundToAddressTypeCode
        Get
            Return _RefundToAddressTypeCode
        End Get
        Set(ByVal value As String)
            _RefundToAddressTypeCode = value
        End Set
    End Property
    Public Overridable Property CheckNumber As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CheckNumber
        Get
            ' Callers never get Nothing here. An unset check number reads as an empty string.
            If _CheckNumber Is Nothing Then Return String.Empty
            Return _CheckNumber
        End Get
        Set(ByVal value As String)
            _CheckNumber = value
        End Set
    End Property
    Public Overridable Property Cancellation As CALNENIX.API.Core.ICancellation Implements CALNENIX.API.Core.ICancellationReceiptDetail.Cancellation
        Get
            Return _Cancellation
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICancellation)
            _Cancellation = value
        End Set
    End Property

    Private Function IsStateValid() As Boolean
        Return True
    End Function

    Private Function IsPostalCodeValid() As Boolean
        Return True
    End Function

    Private Function IsCountryCodeValid() As Boolean
        Return True
    End Function

    Public Overridable Property CheckNotes As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CheckNotes
        Get
            Return _CheckNotes
        End Get
        Set(ByVal value As String)
            _CheckNotes = value
            ' Each non-card receipt in the cancellation gets the same notes. The flag is raised on
            ' this instance during the loop so a call back into this setter does not start the
            ' copy again. If Cancellation or its ReceiptDetails is Nothing, this part is skipped.
            If Not _PreventRecursion AndAlso Cancellation IsNot Nothing AndAlso Cancellation.ReceiptDetails IsNot Nothing Then
                For Each objReceiptDetail As CALNENIX.API.Core.ICancellationReceiptDetail In Cancellation.ReceiptDetails
                    If Not objReceiptDetail.IsCCReceipt Then
                        _PreventRecursion = True
                        ' Details that already hold the same text are not assigned again. This
                        ' check ends the chain when each sibling's own setter copies the notes
                        ' onward, because by then this instance and earlier siblings already
                        ' match.
                        If Not Common.Utilities.StringsEqual(objReceiptDetail.CheckNotes, value) Then
                            objReceiptDetail.CheckNotes = value
                        End If
                    End If
                Next
                _PreventRecursion = False
            End If
            ' The same copy runs over the return's receipt details, so a receipt tied to a return
            ' shares notes with its non-card siblings there as well.
            If Not _PreventRecursion AndAlso OrderReturn IsNot Nothing AndAlso OrderReturn.ReceiptDetails IsNot Nothing Then
                For Each objReceiptDetail As CALNENIX.API.Core.ICancellationReceiptDetail In OrderReturn.ReceiptDetails
                    If Not objReceiptDetail.IsCCReceipt Then
                        _PreventRecursion = True
                        If Not Common.Utilities.StringsEqual(objReceiptDetail.CheckNotes, value) Then
                            objReceiptDetail.CheckNotes = value
                        End If
                    End If
                Next
                _PreventRecursion = False
            End If
            ' The notes become the cancellation's comments only when its refund mode is
            ' CheckRefund. Otherwise they go to the return's comments when a return is set, and
            ' the comment is written only if the text differs. With neither owner present, only
            ' this receipt's notes change.
            If Cancellation IsNot Nothing AndAlso Cancellation.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CheckRefund AndAlso Not Common.Utilities.StringsEqual(Cancellation.Comments, _CheckNotes) Then
                Cancellation.Comments = _CheckNotes
            ElseIf OrderReturn IsNot Nothing AndAlso Not Common.Utilities.StringsEqual(OrderReturn.Comments, _CheckNotes) Then
                OrderReturn.Comments = _CheckNotes

            End If
        End Set
    End Property
    Public Overridable Property PayorAddress As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.PayorAddress
        Get
            Return _PayorAddress
        End Get
        Set(ByVal value As String)
            _PayorAddress = value
        End Set
    End Property
    Public Overridable Property IsCCReceipt As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsCCReceipt
        Get
            Return _IsCCReceipt
        End Get
        Set(ByVal value As Boolean)
            _IsCCReceipt = value
        End Set
    End Property
    Public Overridable Property IsPresettled As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsPresettled
        Get
            Return _IsPresettled
        End Get
        Set(ByVal value As Boolean)
            _IsPresettled = value
            ' Pre-settled and pay-by-check exclude each other. Turning this on clears
            ' IsPayByCheck, and that setter, receiving False, does not touch IsPresettled again,
            ' so there is no loop.
            If value Then
                IsPayByCheck = False
            End If
        End Set
    End Property

    Public Overridable Property IsCheckPreCut As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsCheckPreCut
        Get
            Return _IsCheckPreCut
        End Get
        Set(ByVal value As Boolean)
            _IsCheckPreCut = value
            ' Clearing the pre-cut flag also clears any check number already entered. Setting the
            ' flag to True leaves CheckNumber unchanged.
            If value = False Then
                CheckNumber = ""
            End If
        End Set
    End Property
    Public Overridable Property IsPayByCheck As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsPayByCheck
        Get
            Return _IsPayByCheck
        End Get
        Set(ByVal value As Boolean)
            _IsPayByCheck = value
            ' This mirrors IsPresettled: choosing pay-by-check turns presettlement off.
            If value Then
                IsPresettled = False
            End If
        End Set
    End Property

    Public Overridable Property ExchangeRateDate As DateTime Implements CALNENIX.API.Core.ICancellationReceiptDetail.ExchangeRateDate
        Get
            Return _ExchangeRateDate
        End Get
        Set(ByVal value As DateTime)
            _ExchangeRateDate = value
        End Set
    End Property

    Public Overridable Property ReceiptOrderDetails As CALNENIX.API.Core.ICancellationOrderReceiptDetails Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptOrderDetails
        Get
            Return _ReceiptOrderDetails
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICancellationOrderReceiptDetails)
            _ReceiptOrderDetails = Value
        End Set
    End Property

    Public Overridable Property CCAuthorization As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCAuthorization
        Get
            Return _CCAuthorization
        End Get
        Set(ByVal value As String)
            _CCAuthorization = value
        End Set
    End Property

    Public Overridable Property CCIssuerNumber As Integer Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCIssuerNumber
        Get
            Return _CCIssuerNumber
        End Get
        Set(ByVal value As Integer)
            _CCIssuerNumber = value
        End Set
    End Property

    Public Overridable Property CCStartDate As DateTime Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCStartDate
        Get
            Return _CCStartDate
        End Get
        Set(ByVal value As DateTime)
            _CCStartDate = value
        End Set
    End Property

    Public Overridable Property CCManualAuthFlag As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCManualAuthFlag
        Get
            Return _CCManualAuthFlag
        End Get
        Set(ByVal value As Boolean)
            _CCManualAuthFlag = value
        End Set
    End Property

    Public Overridable Property CCRequestId As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCRequestId
        Get
            Return _CCRequestId
        End Get
        Set(ByVal value As String)
            _CCRequestId = value
        End Set
    End Property

    Public Overridable Property CCSecurityNumber As Integer Implements CALNENIX.API.Core.ICancellationReceiptDetail.CCSecurityNumber
        Get
            Return _CCSecurityNumber
        End Get
        Set(ByVal value As Integer)
            _CCSecurityNumber = value
        End Set
    End Property

    Public Overridable Property IsRecomputeRefundAmount As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsRecomputeRefundAmount
        Get
            Return _IsRecomputeRefundAmount
        End Get
        Set(ByVal value As Boolean)
            _IsRecomputeRefundAmount = value
        End Set
    End Property

    Public Overridable Property OrderReturn As CALNENIX.API.Core.IReturn Implements CALNENIX.API.Core.ICancellationReceiptDetail.OrderReturn
        Get
            Return _OrderReturn
        End Get
        Set(value As CALNENIX.API.Core.IReturn)
            _OrderReturn = value
        End Set
    End Property

#Region ""
    Private Function GetCollection(ByVal [Namespace] As CALNENIX.Enumerations.NamespaceEnum, ByVal TypeName As String) As CALNENIX.API.Core.IBusinessObjectCollection
        ' Both overloads take OrgId and OrgUnitId from Container.BusinessContext. A Nothing
        ' Container therefore throws NullReferenceException before any collection is created.
        Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
    End Function
    Private Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject) As CALNENIX.API.Core.IBusinessObjectCollection
        Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
    End Function
#End Region

    Private _OriginalCCAuthReference As String
    Public Overridable Property OriginalCCAuthReference As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.OriginalCCAuthReference
        Get
            ' These three original-authorization getters return an empty string instead of
            ' Nothing, so callers can compare or concatenate without null checks.
            If _OriginalCCAuthReference Is Nothing Then Return String.Empty
            Return _OriginalCCAuthReference
        End Get
        Set(ByVal value As String)
            _OriginalCCAuthReference = value
        End Set
    End Property

    Private _OriginalCCAuthToken As String
    Public Overridable Property OriginalCCAuthToken As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.OriginalCCAuthToken
        Get
            If _OriginalCCAuthToken Is Nothing Then Return String.Empty
            Return _OriginalCCAuthToken
        End Get
        Set(ByVal value As String)
            _OriginalCCAuthToken = value
        End Set
    End Property

    Private _OriginalCCAuthRequestType As String
    Public Overridable Property OriginalCCAuthRequestType As String Implements CALNENIX.API.Core.ICancellationReceiptDetail.OriginalCCAuthRequestType
        Get
            If _OriginalCCAuthRequestType Is Nothing Then Return String.Empty
            Return _OriginalCCAuthRequestType
        End Get
        Set(ByVal value As String)
            _OriginalCCAuthRequestType = value
        End Set
    End Property

    Private _AllowForcedRefund As Boolean
    Public Overridable Property AllowForcedRefund As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.AllowForcedRefund
        Get
            Return _AllowForcedRefund
        End Get
        Set(ByVal value As Boolean)
            _AllowForcedRefund = value
        End Set
    End Property

    Private _ReceiptAmount As Decimal
    Public Property ReceiptAmount As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.ReceiptAmount
        Get
            Return _ReceiptAmount
        End Get
        Set(value As Decimal)
            _ReceiptAmount = value
        End Set
    End Property

    Private _BaseEquivalentRefundAmount As Decimal
    Public Property BaseEquivalentRefundAmount As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.BaseEquivalentRefundAmount
        Get
            Return _BaseEquivalentRefundAmount
        End Get
        Set(value As Decimal)
            _BaseEquivalentRefundAmount = value
        End Set
    End Property

    Private _PaymentAmount As Decimal
    Public Property PaymentAmount As Decimal Implements CALNENIX.API.Core.ICancellationReceiptDetail.PaymentAmount
        Get
            Return _PaymentAmount
        End Get
        Set(value As Decimal)
            ' The previous amount is kept so it can be restored when the new one is rejected.
            Dim decActualRefundAmount As Decimal = 0D
            Dim decPaymentAmount As Decimal = _PaymentAmount
            _PaymentAmount = value
            ' Nothing further happens when the amount is unchanged. With IsRecomputeRefundAmount
            ' False the new value is kept without any check.
            If decPaymentAmount <> _PaymentAmount Then
                If IsRecomputeRefundAmount Then
                    ' The request is capped by ActualAmountAvailable. For example, with 100
                    ' available, setting 120 restores the previous amount, while setting 80 is
                    ' converted, pushed through ActualRefundAmount and then stored.
                    If value > ActualAmountAvailable Then
                        _PaymentAmount = decPaymentAmount
                    Else
                        ' Setting ActualRefundAmount next pushes the converted refund to the
                        ' return or the cancellation. This path needs OrderReturn in return
                        ' mode or Cancellation otherwise.
                        decActualRefundAmount = GetActualAmountToApplyForReceipt(value)

                        ActualRefundAmount = decActualRefundAmount
                        ' The value is stored again after ActualRefundAmount's push, so the new
                        ' payment amount holds only once conversion and push have both run.
                        _PaymentAmount = value
                    End If
                End If
            End If
        End Set
    End Property

    Public Property IsPayPalReceipt As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsPayPalReceipt

    ''' <summary>
    ''' Return mode is fixed here. This constructor leaves the order master Nothing; the refund
    ''' conversion in PaymentAmount loads it by the receipt order detail's order number.
    ''' </summary>
    Public Sub New(ByVal ReturnMode As Boolean)
        _IsReturnMode = ReturnMode
    End Sub

    ''' <summary>
    ''' Return mode stays False with this constructor, and the supplied order master is used for
    ''' currency checks instead of being loaded.
    ''' </summary>
    Public Sub New(ByVal OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster)
        _OrderMaster = OrderMaster
    End Sub

    Public Sub New(ByVal OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, ByVal ReturnMode As Boolean)
        ' Both the order master and the return mode are fixed here, so no order lookup is needed
        ' during conversion.
        _OrderMaster = OrderMaster
        _IsReturnMode = ReturnMode
    End Sub

#End Region

#Region "INotifyPropertyChanged Members"

    ' INotifyPropertyChanged
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Method Calls..."
#Region "NotifyPropertyChanged"

    ''' <summary>
    ''' Raises the PropertyChanged event to refresh the UI control that binds to the IBusinessObject
    ''' </summary>
    ''' <param name="propertyName">the property's Name.</param>
    ''' <remarks></remarks>
    Public Overloads Sub NotifyPropertyChanged(ByVal propertyName As String)

        Try
            ' With no handler attached, raising the event does nothing. The setters in this class
            ' do not call this method, so callers must pass the property name themselves to
            ' refresh bound controls.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Every collection lookup in this class reads the business context through this property.
    ''' </summary>
    Public Property Container As CALNENIX.API.Core.ICancellationReceiptDetails Implements CALNENIX.API.Core.ICancellationReceiptDetail.Container


#Region ""

    Private Function GetConvertedActualAmount(ByVal RefundPaymentAmount As Decimal) As Decimal
        ' This returns GetActualAmountToApplyForReceipt's result unchanged, including its side
        ' effect of setting BaseEquivalentRefundAmount.
        Dim decActualAmountForReceipt As Decimal = GetActualAmountToApplyForReceipt(RefundPaymentAmount)
        Return decActualAmountForReceipt
    End Function

    ''' <summary>
    ''' Sums the posted transactions of one order line on a receipt and returns three negated
    ''' totals: actual amount in slot 0, payment amount in slot 1 and base amount in slot 2. For
    ''' example, two matching transactions with payment amounts -30 and -20 give 50 in slot 1.
    ''' </summary>
    Private Function SumFarTxnAmounts(ByVal pstrTxnType As String _
                               , ByVal pintOrderLineNo As Integer _
                               , ByVal oReceipt As CALNENIX.API.AccountingInfo.IARReceipt _
                               , ByVal RefundPaymentAmount As Decimal _
                               , Optional ByRef ReceiptNo As Int64 = 0) As Decimal()
        Dim oTrx As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
        Dim arrTxnTypes As String() = Nothing
        Dim intNoOfTxnTypes As Integer
        Dim decPaymentAmount As Decimal = 0D
        Dim decActualAmount As Decimal = 0D
        Dim decBaseAmount As Decimal = 0D
        Dim decFarTxnAmts As Decimal() = New Decimal(2) {}

        Try
            ' The comma-separated type list is split, and its length picks the matching branch
            ' below. An empty list, or one with more than three types, matches nothing and returns
            ' zeros.
            If pstrTxnType.Length <> 0 Then
                arrTxnTypes = Split(pstrTxnType, ",")
                intNoOfTxnTypes = arrTxnTypes.Length
            End If
            For Each oTrx In oReceipt.Transactions
                ' Only transactions on the given order line are counted, and only when their data
                ' row is Unchanged, their type is neither "9" nor "5" and they are posted.
                If pintOrderLineNo = oTrx.OrderLineNumber _
                  AndAlso oTrx.SourceRow.RowState = DataRowState.Unchanged _
                  AndAlso Not Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, "9") _
                  AndAlso Not Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, "5") Then
                    If oTrx.PostedFlag Then
                        Select Case intNoOfTxnTypes
                            Case 1
                                If Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(0)) Then
                                    decPaymentAmount = decPaymentAmount + oTrx.PaymentAmount
                                    decActualAmount = decActualAmount + oTrx.ActualAmount
                                    decBaseAmount = decBaseAmount + oTrx.BaseAmount
                                Else
                                    Continue For
                                End If
                            Case 2
                                If Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(0)) OrElse Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(1)) Then
                                    decPaymentAmount = decPaymentAmount + oTrx.PaymentAmount
                                    decActualAmount = decActualAmount + oTrx.ActualAmount
                                    decBaseAmount = decBaseAmount + oTrx.BaseAmount
                                Else
                                    Continue For
                                End If
                            Case 3
                                ' With three types the optional receipt number also filters. A
                                ' value of 0 counts every receipt's transactions, and any other
                                ' value counts only transactions whose ReceiptNumber equals it.
                                If ReceiptNo = 0 Then
                                    If Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(0)) OrElse Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(1)) OrElse Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(2)) Then
                                        decPaymentAmount = decPaymentAmount + oTrx.PaymentAmount
                                        decActualAmount = decActualAmount + oTrx.ActualAmount
                                        decBaseAmount = decBaseAmount + oTrx.BaseAmount
                                    Else
                                        Continue For
                                    End If
                                ElseIf ReceiptNo = oTrx.ReceiptNumber Then
                                    If Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(0)) OrElse Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(1)) OrElse Common.Utilities.StringsEqual(oTrx.TransactionTypeCodeString, arrTxnTypes(2)) Then
                                        decPaymentAmount = decPaymentAmount + oTrx.PaymentAmount
                                        decActualAmount = decActualAmount + oTrx.ActualAmount
                                        decBaseAmount = decBaseAmount + oTrx.BaseAmount
                                    Else
                                        Continue For
                                    End If
                                End If
                        End Select
                    End If
                End If
            Next
            ' Totals are negated before returning, so transactions stored as negative amounts come
            ' back as positive totals.
            decFarTxnAmts(0) = decActualAmount * -1
            decFarTxnAmts(1) = decPaymentAmount * -1
            decFarTxnAmts(2) = decBaseAmount * -1
            Return decFarTxnAmts
        Catch ex As Exception
            ' Any failure is rethrown as CalnenixException, carrying only the message.
            Throw New CALNENIX.Exceptions.CalnenixException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Converts a requested refund payment amount into the order currency for this receipt and sets
    ''' BaseEquivalentRefundAmount as a side effect. It reads _OrderMaster, which is loaded by the
    ''' receipt order detail's order number when no constructor set it, and oARReceipt must load a
    ''' receipt.
    ''' </summary>
    Private Function GetActualAmountToApplyForReceipt(ByVal RefundPaymentAmount As Decimal) As Decimal
        Dim arrOrderInfo As Decimal()
        Dim arrReceiptAmountsInfo As Decimal()
        Dim decAmountToBeRefunded As Decimal
        Dim decReceiptExchangeRate As Decimal
        Dim oROD As ReceiptOrderDetail = Nothing
        arrOrderInfo = New Decimal(2) {}

        arrReceiptAmountsInfo = New Decimal(2) {}

        ' Every detail for this receipt overwrites the exchange rate, the chosen detail and both
        ' sums. When several lines match, the last one's values are used.
        For Each oReceiptOrderDetail As ReceiptOrderDetail In ReceiptOrderDetails
            If Me.ReceiptNo = oReceiptOrderDetail.ReceiptNo Then
                decReceiptExchangeRate = oReceiptOrderDetail.OrderExchangeRate
                oROD = oReceiptOrderDetail

                ' Type "2" totals make up the order side and types "1,3" the receipt side. Both
                ' sums read the cached accounting receipt from oARReceipt for the same order line.
                arrOrderInfo = SumFarTxnAmounts("2", oReceiptOrderDetail.OrderLineNumber, oARReceipt, RefundPaymentAmount)
                arrReceiptAmountsInfo = SumFarTxnAmounts("1,3", oReceiptOrderDetail.OrderLineNumber, oARReceipt, RefundPaymentAmount)
            End If
        Next

        ' A receipt detail made in return mode alone loads its order by the line's order number.
        If _OrderMaster Is Nothing Then
            Dim oOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters = CType(GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
            oOrderMasters.Fill(oROD.OrderNumber)
            _OrderMaster = oOrderMasters(0)
        End If

        ' Both arrays always hold three elements, so the branch depends on the payment comparison.
        ' If the request equals the receipt's net posted payment, for example 100 received and 0
        ' on the order side with 100 requested, the posted actual and base totals are used
        ' directly. Any other request is converted.
        If arrOrderInfo.Count > 0 AndAlso arrReceiptAmountsInfo.Count > 0 AndAlso arrReceiptAmountsInfo(1) - arrOrderInfo(1) <> RefundPaymentAmount Then
            ' Three currency cases apply. If the receipt currency differs from the order currency
            ' and the order is not in base currency, the amount goes through the receipt rate and
            ' then the order rate: 50 / 2 × 1.5 = 37.5. If the receipt matches the order currency,
            ' the amount is used as is. If the order is in base currency, it is only divided: 50 /
            ' 2 = 25.
            If Not Common.Utilities.StringsEqual(CurrencyCode, _OrderMaster.CurrencyCodeString) AndAlso Not Common.Utilities.StringsEqual(_OrderMaster.CurrencyCodeString, _OrderMaster.BaseCurrency) Then
                decAmountToBeRefunded = RefundPaymentAmount / ExchangeRate
                decAmountToBeRefunded = decAmountToBeRefunded * decReceiptExchangeRate
            ElseIf CurrencyCode = _OrderMaster.CurrencyCodeString Then
                decAmountToBeRefunded = RefundPaymentAmount
            ElseIf _OrderMaster.CurrencyCodeString = _OrderMaster.BaseCurrency Then
                decAmountToBeRefunded = RefundPaymentAmount / ExchangeRate
            End If
            ' The base equivalent divides the order-currency amount by the receipt's order
            ' exchange rate and rounds it in base currency. For example, 37.5 / 1.5 gives 25.
            BaseEquivalentRefundAmount = Common.Currency.Round(decAmountToBeRefunded / GetOrderExchangeRateForReceipt(Me), _OrderMaster.BaseCurrency)
        ElseIf arrOrderInfo.Count > 0 AndAlso arrReceiptAmountsInfo.Count > 0 Then
            decAmountToBeRefunded = arrReceiptAmountsInfo(0)
            BaseEquivalentRefundAmount = arrReceiptAmountsInfo(2)
        End If

        ' Both branches end with rounding in the order currency. If no branch above ran, 0 is
        ' returned and BaseEquivalentRefundAmount keeps its previous value.
        decAmountToBeRefunded = Common.Currency.Round(decAmountToBeRefunded, _OrderMaster.CurrencyCodeString)

        Return decAmountToBeRefunded
    End Function

    Private Function GetOrderExchangeRateForReceipt(ByVal oReceiptDetail As ReceiptDetail) As Decimal
        ' Starts at 1, so a receipt with no matching order detail is treated as having an exchange
        ' rate of 1. Otherwise the first matching detail's rate is returned.
        GetOrderExchangeRateForReceipt = 1
        Dim oROD As ReceiptOrderDetail

        For Each oROD In oReceiptDetail.ReceiptOrderDetails
            If oReceiptDetail.ReceiptNo = oROD.ReceiptNo Then
                GetOrderExchangeRateForReceipt = oROD.OrderExchangeRate
                Exit For
            End If
        Next
    End Function

    Public Function CanPayByCheck() As Boolean
        ' The result stays False unless a receipt is found with a non-null answer list.
        ' Pay-by-check is then allowed when that list is empty or holds an approved SALE or
        ' MANUAL-AUTH answer. This method reloads the receipt on every call instead of using the
        ' cached one.
        CanPayByCheck = False
        Dim objCreditCardReqAnswer As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer
        Dim oARReceipts As CALNENIX.API.AccountingInfo.IARReceipts = CType(GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
        Dim oARReceipt As CALNENIX.API.AccountingInfo.IARReceipt

        oARReceipts.Fill(ReceiptNo)
        If oARReceipts.Count > 0 Then
            oARReceipt = oARReceipts(0)
            If Not oARReceipt.CreditCardReqAnswers Is Nothing Then
                If oARReceipt.CreditCardReqAnswers.Count = 0 Then
                    Return True
                Else
                    For Each objCreditCardReqAnswer In oARReceipt.CreditCardReqAnswers
                        If objCreditCardReqAnswer.ApprovedFlag AndAlso _
                        Common.Utilities.StringInArr(objCreditCardReqAnswer.ReqTypeCode, "SALE", "MANUAL-AUTH") Then
                            Return True
                        End If
                    Next
                End If
            End If
        End If
    End Function

    Public ReadOnly Property IsCCReqAnsExistForReceipt As Boolean
        Get
            ' This shares the _oARReceipt cache with oARReceipt, so whichever is read first loads
            ' the receipt for both. When no receipt is found the cache stays Nothing and the next
            ' read tries again.
            If _oARReceipt Is Nothing Then
                Dim oARReceipts As CALNENIX.API.AccountingInfo.IARReceipts = CType(GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
                oARReceipts.Fill(ReceiptNo)
                If oARReceipts.Count > 0 Then
                    _oARReceipt = oARReceipts(0)
                End If
            End If
            If Not _oARReceipt Is Nothing AndAlso Not _oARReceipt.CreditCardReqAnswers Is Nothing AndAlso _oARReceipt.CreditCardReqAnswers.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private _IsReceiptSelected As Boolean
    Public Overridable Property IsReceiptSelected As Boolean Implements CALNENIX.API.Core.ICancellationReceiptDetail.IsReceiptSelected
        Get
            Return _IsReceiptSelected
        End Get
        Set(value As Boolean)
            _IsReceiptSelected = value
        End Set
    End Property

    Private _oARReceipt As CALNENIX.API.AccountingInfo.IARReceipt = Nothing
    Public ReadOnly Property oARReceipt As Base.AccountingInfo.ARReceipt
        Get
            ' The receipt is loaded once by ReceiptNo and then reused, even if ReceiptNo changes
            ' afterwards. CType returns Nothing when nothing was found and throws
            ' InvalidCastException if the cached object is not a Base.AccountingInfo.ARReceipt.
            If _oARReceipt Is Nothing Then
                Dim oARReceipts As CALNENIX.API.AccountingInfo.IARReceipts = CType(GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
                oARReceipts.Fill(ReceiptNo)
                If oARReceipts.Count > 0 Then
                    _oARReceipt = oARReceipts(0)
                End If
            End If
            Return CType(_oARReceipt, Base.AccountingInfo.ARReceipt)
        End Get
    End Property

#End Region

End Class
End Namespace
