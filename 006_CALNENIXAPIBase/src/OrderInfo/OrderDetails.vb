' Extends the generated order detail collection with coupon checks during validation and with
' copying of card or direct-debit data across order lines. Validate clears every line's coupon
' issue and then walks the lines by date and line number. It checks customer-specific coupons
' against rows fetched by GetAvailableCouponData and ReturnDataTableQuery, caching them in one
' table for the whole pass. CopyCCorDDInfoOnOrderLines learns through an issue's response whether
' to copy, then calls CopyEFTInfo or CopyCCInfo.
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common

Namespace OrderInfo
<Serializable()>
Public Class OrderDetails
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetails

#Region " Constructors "

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' The return value is the base validation result; coupon problems appear only as
    ''' CouponNotAvailableIssue entries on the lines.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        Dim ValidatePaymentType As Boolean = MyBase.Validate()

        ' Holds the coupon rows fetched so far in this pass for all lines, so an AVL_QTY decrement
        ' made for one line is seen by later lines.
        Dim AvailableCoupons As Data.DataTable = Nothing

        ' Because every line is cleared first, a line carries the issue afterwards only if this
        ' pass finds its coupon unavailable.
        For Each oOrderDetail As IOrderDetail In Me
            CouponNotAvailableIssue.Assert(False, oOrderDetail)
        Next

        ' Index 0 is the primary sort: OrderDate ascending, then OrderLineNumber, so earlier lines
        ' claim coupon units before later ones.
        Dim SortTable(1) As ISortPropertyInfo
        SortTable(0) = New SortPropertyInfo("OrderDate", CALNENIX.Enumerations.SortDirection.Ascending)
        SortTable(1) = New SortPropertyInfo("OrderLineNumber", CALNENIX.Enumerations.SortDirection.Ascending)
        Dim orderedList As List(Of IBusinessObject) = GetSortedList(SortTable)

        For Each oOrderDetail As IOrderDetail In orderedList
            ' Only new lines, or lines whose CouponCode changed, are rechecked. An empty code or a
            ' coupon type other than CUSTOMER_SPECIFIC skips the check.
            If oOrderDetail.IsNewObjectFlag OrElse oOrderDetail.IsPropertyValueChanged("CouponCode") Then
                If oOrderDetail.CouponCode.Length > 0 Then
                    If Utilities.StringsEqual(oOrderDetail.Coupon.CouponTypeCodeString, "CUSTOMER_SPECIFIC") Then

                        ' dFound stays True when the cache already holds a matching row.
                        ' CouponAvailable becomes True only when a unit is actually claimed.
                        Dim dFound As Boolean = True
                        Dim CouponAvailable As Boolean = False

                        ' Single quotes are doubled so that the values stay literal inside the
                        ' DataTable.Select filter. A cache hit skips the database fetch, even when
                        ' the row's AVL_QTY is 0.
                        If AvailableCoupons Is Nothing OrElse AvailableCoupons.Select(String.Format("MASTER_CUSTOMER_ID='{0}' and SUB_CUSTOMER_ID={1} and COUPON_CODE='{2}'", Replace(oOrderDetail.ShipMasterCustomerId, "'", "''"), oOrderDetail.ShipSubCustomerId, Replace(oOrderDetail.CouponCode, "'", "''"))).Length = 0 Then
                            dFound = False

                            ' A Nothing result leaves dFound False, so the line gets the issue. A
                            ' returned table either becomes the cache or is merged into it.
                            Dim dTable As Data.DataTable = GetAvailableCouponData(oOrderDetail.ShipMasterCustomerId, oOrderDetail.ShipSubCustomerId, oOrderDetail.CouponCode, oOrderDetail.OrganizationId, oOrderDetail.OrganizationUnitId)
                            If dTable IsNot Nothing Then
                                dFound = True
                                If AvailableCoupons Is Nothing Then
                                    AvailableCoupons = dTable
                                Else
                                    AvailableCoupons.Merge(dTable)
                                End If
                            End If
                        End If

                        ' Scans the whole cache and claims the first row that matches the
                        ' customer, sub customer and code. The row must not be this line's own
                        ' original order line, must not have expired by the order date, and must
                        ' have AVL_QTY left.
                        If dFound AndAlso AvailableCoupons IsNot Nothing Then
                            For Each row As Data.DataRow In AvailableCoupons.Rows
                                If Utilities.StringsEqual(row("MASTER_CUSTOMER_ID"), oOrderDetail.ShipMasterCustomerId) AndAlso row("SUB_CUSTOMER_ID") = oOrderDetail.ShipSubCustomerId AndAlso Utilities.StringsEqual(row("COUPON_CODE"), oOrderDetail.CouponCode) Then
                                    ' A row is skipped only when both ORIGINAL_ORDER_NO and
                                    ' ORIGINAL_ORDER_LINE_NO equal this line's order number and
                                    ' line number.
                                    If Not Utilities.StringsEqual(row("ORIGINAL_ORDER_NO"), oOrderDetail.OrderNumber) OrElse row("ORIGINAL_ORDER_LINE_NO") <> oOrderDetail.OrderLineNumber Then
                                        ' A null EXPIRATION_DATE never expires, and a row that
                                        ' expires on the order date itself still qualifies.
                                        If row("EXPIRATION_DATE") Is DBNull.Value OrElse row("EXPIRATION_DATE") >= oOrderDetail.OrderDate Then
                                            If row("AVL_QTY") > 0 Then
                                                CouponAvailable = True
                                                ' Decrementing the cached quantity stops the same
                                                ' unit from being claimed twice. With one stored
                                                ' coupon and two lines using it, the first line
                                                ' takes it and the second finds AVL_QTY 0, so it is
                                                ' flagged.
                                                row("AVL_QTY") -= 1
                                                Exit For
                                            End If
                                        End If

                                    End If
                                End If
                            Next

                        End If

                        If Not CouponAvailable Then
                            CouponNotAvailableIssue.Assert(True, oOrderDetail)
                        End If
                    End If
                End If
            End If
        Next

        Return ValidatePaymentType
    End Function

#End Region

    ''' <summary>
    ''' Fetches unredeemed coupons (TARGET_ORDER_NO null) for one organization, unit, customer, sub
    ''' customer and code, one row per coupon with AVL_QTY fixed at 1. Rows come earliest expiration
    ''' first, so Validate claims those first. String values are inlined with quotes doubled, and
    ''' the Integer subCustomerId is inlined unquoted. Returns the first table, or Nothing when no
    ''' table comes back.
    ''' </summary>
    Private Function GetAvailableCouponData(masterCustomerId As String, subCustomerId As Integer, couponCode As String, orgId As String, orgUnitId As String) As System.Data.DataTable
        Dim sValue As String = "Coupon"

        Dim sql As String = "Select MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID,COUPON_CODE,ORIGINAL_ORDER_NO,ORIGINAL_ORDER_LINE_NO,EXPIRATION_DATE, 1 AS AVL_QTY " & _
                                "FROM CUS_COUPON (NOLOCK) " & _
                                "WHERE TARGET_ORDER_NO IS NULL " & _
                                "AND ORG_ID='{0}' and ORG_UNIT_ID='{1}' and MASTER_CUSTOMER_ID='{2}' and SUB_CUSTOMER_ID={3} and Coupon_CODE='{4}' ORDER BY EXPIRATION_DATE"

        Dim selectobject As Data.DataSet
        Dim selectRequest As CALNENIX.DataAccess.SimpleRequest = New CALNENIX.DataAccess.SimpleRequest(sValue, String.Format(sql, Replace(orgId, "'", "''"), Replace(orgUnitId, "'", "''"), Replace(masterCustomerId, "'", "''"), subCustomerId, Replace(couponCode, "'", "''")), Nothing)

        ' Create the result set and get data
        selectobject = ReturnDataTableQuery(selectRequest)
        If selectobject IsNot Nothing AndAlso selectobject.Tables.Count > 0 Then
            Return selectobject.Tables(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the request through Global.App.GetData and unpacks the result into a DataSet. There is
    ''' no Catch, so any failure reaches the caller after Finally clears the request set.
    ''' </summary>
    Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As Data.DataSet

        Dim pRequestSet As CALNENIX.DataAccess.RequestSet = Nothing
        Dim pResultSet As CALNENIX.Interfaces.IResultSet = Nothing
        Try
            pRequestSet = New CALNENIX.DataAccess.RequestSet()
            pResultSet = [Global].App.GetData(pSelectRequest)
            Return pResultSet.Unpack()
        Finally
            If pRequestSet IsNot Nothing Then
                pRequestSet.Clear()
                pRequestSet = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Always returns True. It acts only when the collection has more than one line and the line
    ''' found by SourceOrderLineNumber has EFT or card info. It raises OrderEFTOrCCPropogateIssue,
    ''' reads that issue back by key, and copies only if the response is Yes.
    ''' </summary>
    Public Overrides Function CopyCCorDDInfoOnOrderLines(SourceOrderLineNumber As Integer) As Boolean
        Dim oSourceOrderDetail As IOrderDetail = FindObject("OrderLineNumber", SourceOrderLineNumber)


        If Count > 1 Then
            If oSourceOrderDetail.EftInfo IsNot Nothing OrElse oSourceOrderDetail.CCInfo IsNot Nothing Then

                OrderEFTOrCCPropogateIssue.Assert(True, oSourceOrderDetail, oSourceOrderDetail.AutoPayMethodCodeString)

                Dim oIssue As OrderEFTOrCCPropogateIssue = ValidationIssues(OrderEFTOrCCPropogateIssue.GetKey(oSourceOrderDetail))

                ' On Yes, DD with EFT info goes to CopyEFTInfo and CC with card info goes to
                ' CopyCCInfo. Any other code copies nothing.
                If oIssue IsNot Nothing AndAlso (oIssue.Response.StandardResponseValue = StandardResponseEnum.Yes) Then
                    'The selected Order Line contained Credit Card or EFT information. Would you like to copy this payment information to the remaining Order Lines?

                    'Copy the EFT information
                    If Utilities.StringsEqual(oSourceOrderDetail.AutoPayMethodCodeString, "DD") AndAlso oSourceOrderDetail.EftInfo IsNot Nothing Then
                        CopyEFTInfo(oSourceOrderDetail)
                    ElseIf Utilities.StringsEqual(oSourceOrderDetail.AutoPayMethodCodeString, "CC") AndAlso oSourceOrderDetail.CCInfo IsNot Nothing Then
                        CopyCCInfo(oSourceOrderDetail)
                    End If
                End If

                ' Runs whether or not a copy happened, so the question issue does not stay on the
                ' source line.
                OrderEFTOrCCPropogateIssue.Assert(False, oSourceOrderDetail, oSourceOrderDetail.AutoPayMethodCodeString)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Walks the lines from last to first. On every line whose OrderLineNumber differs from the
    ''' source's, it sets the source's AutoPayMethodCode and overwrites the EFT fields. An existing
    ''' EftInfo child is reused; if there is none, one is added through Children("EftInfo") and then
    ''' read back from the property.
    ''' </summary>
    Private Sub CopyEFTInfo(oSourceOrderDetail As IOrderDetail)
        Dim EftInfo As IOrderDetailEftInfo = Nothing

        For n As Integer = Me.Count - 1 To 0 Step -1
            Dim oOrderDetail As IOrderDetail = Me(n)
            If oOrderDetail IsNot Nothing Then
                If oOrderDetail.OrderLineNumber <> oSourceOrderDetail.OrderLineNumber Then

                    'Set the auto pay method code to the EFT Source's
                    oOrderDetail.AutoPayMethodCode = oSourceOrderDetail.AutoPayMethodCode

                    EftInfo = oOrderDetail.EftInfo
                    If EftInfo Is Nothing Then
                        oOrderDetail.Children("EftInfo").AddNew()
                        EftInfo = oOrderDetail.EftInfo
                    End If

                    'Copy only the simpliest data
                    EftInfo.RoutingNumber = oSourceOrderDetail.EftInfo.RoutingNumber
                    EftInfo.BankName = oSourceOrderDetail.EftInfo.BankName
                    EftInfo.BankAccountNumber = oSourceOrderDetail.EftInfo.BankAccountNumber

                    EftInfo.AccountTypeCodeString = oSourceOrderDetail.EftInfo.AccountTypeCodeString
                    EftInfo.EftEndReasonCodeString = oSourceOrderDetail.EftInfo.EftEndReasonCodeString

                    EftInfo.BeginDate = oSourceOrderDetail.EftInfo.BeginDate
                    EftInfo.EndDate = oSourceOrderDetail.EftInfo.EndDate
                    EftInfo.PrenoteDate = oSourceOrderDetail.EftInfo.PrenoteDate
                    EftInfo.PrenoteRequiredFlag = oSourceOrderDetail.EftInfo.PrenoteRequiredFlag

                    EftInfo.BaseLastInstallmentAmount = oSourceOrderDetail.EftInfo.BaseLastInstallmentAmount
                    EftInfo.LastInstallmentDate = oSourceOrderDetail.EftInfo.LastInstallmentDate

                    ' A source id of zero or less is not copied, so the target keeps the
                    ' CustomerEftInfoId it already had.
                    If oSourceOrderDetail.EftInfo.CustomerEftInfoId > 0 Then
                        EftInfo.CustomerEftInfoId = oSourceOrderDetail.EftInfo.CustomerEftInfoId
                    End If

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the lines like CopyEFTInfo does, but removes any existing CCInfo on a target line and
    ''' adds a new one. As a result, no field from the old card survives unless it is copied below.
    ''' </summary>
    Private Sub CopyCCInfo(oSourceOrderDetail As IOrderDetail)
        Dim CCInfo As IOrderDetailCCInfo = Nothing

        For n As Integer = Me.Count - 1 To 0 Step -1

            Dim oOrderDetail As IOrderDetail = Me(n)
            If oOrderDetail IsNot Nothing Then
                If oOrderDetail.OrderLineNumber <> oSourceOrderDetail.OrderLineNumber Then

                    'Set the auto pay method code to the CC Source's
                    oOrderDetail.AutoPayMethodCode = oSourceOrderDetail.AutoPayMethodCode
                    ' True only when the source flag is set and the target is MBR or SUB with a
                    ' renewable product. A target in any other subsystem gets False even if the
                    ' source flag is True.
                    oOrderDetail.RenewToCCFlag = If(oSourceOrderDetail.RenewToCCFlag AndAlso Utilities.StringInArr(oOrderDetail.Subsystem, {"MBR", "SUB"}) AndAlso oOrderDetail.Product IsNot Nothing AndAlso oOrderDetail.Product.RenewableFlag, True, False)

                    CCInfo = oOrderDetail.CCInfo
                    If CCInfo IsNot Nothing Then
                        oOrderDetail.Children("CCInfo").Remove(CCInfo)
                    End If

                    oOrderDetail.Children("CCInfo").AddNew()
                    CCInfo = oOrderDetail.CCInfo

                    'Copy only the simpliest data
                    CCInfo.CCName = oSourceOrderDetail.CCInfo.CCName
                    CCInfo.CCAddress1 = oSourceOrderDetail.CCInfo.CCAddress1
                    CCInfo.CCCity = oSourceOrderDetail.CCInfo.CCCity
                    CCInfo.CCCountryCode = oSourceOrderDetail.CCInfo.CCCountryCode
                    CCInfo.CCExpirationDate = oSourceOrderDetail.CCInfo.CCExpirationDate
                    CCInfo.CCIssuerNumber = oSourceOrderDetail.CCInfo.CCIssuerNumber
                    CCInfo.CCPostalCode = oSourceOrderDetail.CCInfo.CCPostalCode
                    CCInfo.CCReference = oSourceOrderDetail.CCInfo.CCReference
                    CCInfo.CCStartDate = oSourceOrderDetail.CCInfo.CCStartDate
                    CCInfo.CCReferenceDecrypted = oSourceOrderDetail.CCInfo.CCReferenceDecrypted
                    CCInfo.CCState = oSourceOrderDetail.CCInfo.CCState
                    CCInfo.Cvv2Number = oSourceOrderDetail.CCInfo.Cvv2Number

                    CCInfo.ReceiptTypeCodeString = oSourceOrderDetail.CCInfo.ReceiptTypeCodeString

                    ' Only a positive profile id is copied; otherwise the newly added CCInfo keeps
                    ' its default.
                    If oSourceOrderDetail.CCInfo.CustomerCreditCardProfileId > 0 Then
                        CCInfo.CustomerCreditCardProfileId = oSourceOrderDetail.CCInfo.CustomerCreditCardProfileId
                    End If

                End If
            End If
        Next
    End Sub

End Class

End Namespace
