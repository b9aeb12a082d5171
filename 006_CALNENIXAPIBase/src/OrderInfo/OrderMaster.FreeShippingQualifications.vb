' Decides whether an order may take free shipping and records the rule it qualifies under.
' SetFreeShippingQualifications is the shared gate. For coupon and market-code callers it checks a
' specific FreeShippingId, taken from FreeShippingQualifications or else from the application
' cache when its date window covers OrderDate. For any other type it uses the cache record
' returned for an empty id and stores that id in OrderQualifiedFreeShippingId. The
' ManualFreeShippingFlag setter runs CanApplyFreeManualShipping before switching manual free
' shipping on and calls IsShippedLineExists before switching it off.
' ApplyOrRemoveFreeManualShipping then clears the free-shipping fields, recalculates shipping and
' totals, and preserves the data.
Imports System.Data.SqlClient
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ModifierInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ServiceInfo
Imports CALNENIX.Common.Extensions
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
  Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Properties "
    ''' <summary>
    ''' Returns False whenever the order is not eligible. For COUPON or MARKET_CODE, a qualification
    ''' already in the collection returns True without a date check. A cached one is added only if
    ''' ValidFromDate &lt;= OrderDate and ValidToDate is Date.MinValue (no end) or &gt;= OrderDate.
    ''' For example, ValidFromDate a day before OrderDate with ValidToDate = Date.MinValue is added.
    ''' Every other type returns True at once when OrderQualifiedFreeShippingId is already set.
    ''' </summary>
    Public Overrides Function SetFreeShippingQualifications(ByVal strQualificationType As String, ByVal freeShippingIdToFetch As String) As Boolean
      Dim boolValidateFSId As Boolean
      If IsOrderEligibleForFreeShipping Then

        Dim theQualification As IOrderFreeShipping
        If strQualificationType = "COUPON" OrElse strQualificationType = "MARKET_CODE" Then
          theQualification = FreeShippingQualifications.FindObject("FreeShippingId", freeShippingIdToFetch) 'Existing qualifications
          boolValidateFSId = Not theQualification Is Nothing
          If theQualification Is Nothing Then ' Peform cache lookup
            theQualification = CachedApplicationData.ApplicationDataCache.OrderFreeShipping(OrganizationId, OrganizationUnitId, freeShippingIdToFetch)
            If theQualification IsNot Nothing AndAlso theQualification.ValidFromDate <= OrderDate Then
              If theQualification.ValidToDate = Date.MinValue OrElse theQualification.ValidToDate >= OrderDate Then
                FreeShippingQualifications.Add(theQualification)
                boolValidateFSId = True
              End If
            End If
          End If
            Else
              If OrderQualifiedFreeShippingId.Length > 0 Then
                boolValidateFSId = True
              Else
                ' On success the id is kept in OrderQualifiedFreeShippingId, so later non-coupon
                ' calls return True without consulting the cache.
                theQualification = CachedApplicationData.ApplicationDataCache.OrderFreeShipping(OrganizationId, _
                                      OrganizationUnitId, String.Empty)
                If theQualification IsNot Nothing AndAlso theQualification.ValidFromDate <= OrderDate Then
                  If theQualification.ValidToDate = Date.MinValue OrElse theQualification.ValidToDate >= OrderDate Then
                    FreeShippingQualifications.Add(theQualification)
                    OrderQualifiedFreeShippingId = theQualification.FreeShippingId
                    boolValidateFSId = True
                  End If
                End If
            End If
        End If
      End If
      Return boolValidateFSId
    End Function
    ''' <summary>
    ''' True as soon as one inventory line has fulfil status S, or any line has fulfil status P or
    ''' line status R; with no match the loop ends and the Boolean default False is returned.
    ''' </summary>
    Private ReadOnly Property IsShippedLineExists() As Boolean
      Get
        For Each Detail As IOrderDetail In Details
          If Detail.Subsystem = "INV" AndAlso Detail.FulfillStatusCodeString = "S" Then
            Return True
          ElseIf Detail.FulfillStatusCodeString = "P" OrElse Detail.LineStatusCodeString = "R" Then
            Return True
          End If
        Next
      End Get
    End Property

    ''' <summary>
    ''' MarketCodeFreeShippingId is stored only when SetFreeShippingQualifications accepts the
    ''' market code's id.
    ''' </summary>
    Private Sub ValidateAndSetFreeShippingQualificationsForMarketCode()
      If (Me.MarketCode.Length > 0 AndAlso Me.MarketCodeInfo.QualifiesForFreeShippingFlag) AndAlso Not String.IsNullOrEmpty(Me.MarketCodeInfo.FreeShippingId) Then
        If Me.SetFreeShippingQualifications("MARKET_CODE", Me.MarketCodeInfo.FreeShippingId) Then
          Me.MarketCodeFreeShippingId = Me.MarketCodeInfo.FreeShippingId
        End If
      End If
    End Sub

    Public Overrides ReadOnly Property CanApplyFreeManualShipping As Boolean
      Get
        ' AndAlso short-circuits, so SetFreeShippingQualifications runs only for an eligible order
        ' that is not already qualified and has no FreeShippingID. That call can add to
        ' FreeShippingQualifications and set OrderQualifiedFreeShippingId, so reading this
        ' property can change the order.
        Dim isManualFreeShippingQualified As Boolean = (Not Me.QualifiedForFreeShipping AndAlso String.IsNullOrEmpty(Me.FreeShippingID) AndAlso (Me.IsOrderEligibleForFreeShipping AndAlso Me.SetFreeShippingQualifications("FREE_SHIPPING", String.Empty)) AndAlso Me.IsFreeShippingEligibleProductExists)
        If isManualFreeShippingQualified Then
          RaiseRulesMismatchWarning()
        End If
        Return isManualFreeShippingQualified
      End Get
    End Property

    ''' <summary>
    ''' Re-reads the cached record for an empty id. It asserts FreeShippingRulesMismatch when the
    ''' record is in date but FreeShippingQualificationCriteriaMet fails. It asserts
    ''' InvalidAttemptToApplyMaualFreeShipping when the record is missing or out of date.
    ''' </summary>
    Private Sub RaiseRulesMismatchWarning()
      Dim theQualification As IOrderFreeShipping
      theQualification = CachedApplicationData.ApplicationDataCache.OrderFreeShipping(OrganizationId, OrganizationUnitId, String.Empty)
      If theQualification IsNot Nothing AndAlso theQualification.ValidFromDate <= OrderDate Then
        If theQualification.ValidToDate = Date.MinValue OrElse theQualification.ValidToDate >= OrderDate Then
          If Not Me.FreeShippingQualificationCriteriaMet(theQualification, True) Then
            FreeShippingRulesMismatch.Assert(Me)
          End If
        Else
          InvalidAttemptToApplyMaualFreeShipping.Assert(Me)
        End If
      Else
        InvalidAttemptToApplyMaualFreeShipping.Assert(Me)
      End If
    End Sub
    Public Overrides Property ManualFreeShippingFlag As Boolean
      Set(ByVal value As Boolean)
        Dim oldValue As Boolean = MyBase.ManualFreeShippingFlag
        ' Only a real change acts: false to true goes through CanApplyFreeManualShipping, and true
        ' to false through IsShippedLineExists. Setting the current value does nothing and sends
        ' no notification.
        If oldValue <> value AndAlso value <> False Then
          If Me.CanApplyFreeManualShipping() Then
            Me.ApplyOrRemoveFreeManualShipping(True)
          Else
            InvalidAttemptToApplyMaualFreeShipping.Assert(Me)
            MyBase.ManualFreeShippingFlag = False
          End If
          Me.NotifyPropertyChanged("ManualFreeShippingFlag")
        ElseIf oldValue <> value AndAlso value <> True Then
          If Not Me.IsShippedLineExists Then
            Me.ApplyOrRemoveFreeManualShipping(False)
          Else
            ' With such a line present the flag stays True and nothing is recalculated.
            MyBase.ManualFreeShippingFlag = oldValue
          End If
          Me.NotifyPropertyChanged("ManualFreeShippingFlag")
        End If
      End Set
      Get
        Return MyBase.ManualFreeShippingFlag
      End Get
    End Property
    ''' <summary>
    ''' Clears the coupon amount on lines carrying the given coupon, then removes free shipping from
    ''' the whole order.
    ''' </summary>
    Private Sub UndoFreeShippingCouponForDetails(ByVal orderCouponToUndo As String)
      For Each detail As IOrderDetail In Me.Details
        With detail
          If .CouponCode = orderCouponToUndo Then
            .ApplyCouponAmount(String.Empty)
          End If
        End With
      Next
      Me.ApplyOrRemoveFreeManualShipping(False)
    End Sub
    ''' <summary>
    ''' Removal clears the free-shipping id and flag on lines whose IsFreeShipViaCode is True and on
    ''' the order, including the qualification type code; applying changes only the flag. Both paths
    ''' then recalculate shipping and totals and reset IsDataPreserved before PreserveData.
    ''' </summary>
    Public Overrides Sub ApplyOrRemoveFreeManualShipping(ByVal boolApplyFreeShipping As Boolean)
      If Not boolApplyFreeShipping Then
        For Each item As IOrderDetail In Me.Details
          If Not boolApplyFreeShipping AndAlso item.IsFreeShipViaCode() Then
            item.FreeShippingId = String.Empty
            item.QualifiedForFreeShipping = False
          End If
        Next
      End If

      If Not boolApplyFreeShipping Then
        FreeShippingID = String.Empty
        QualifiedForFreeShipping = False
        FreeShippingQualificationType.Code = String.Empty
      End If
      MyBase.ManualFreeShippingFlag = boolApplyFreeShipping
      Me.CalculateShippingForOrder()
      Me.SetBaseTotalAndActualAmounts()
      IsDataPreserved = False
      PreserveData()
    End Sub
    ''' <summary>
    ''' True for the first inventory line that has fulfil status N and ships to the order's
    ''' ShipAddressId. The line also needs an eligible product, a free ship-via code, and a rate
    ''' code item without a default ship-via code. Each Is Nothing test comes before the dereference
    ''' it guards.
    ''' </summary>
    Private ReadOnly Property IsFreeShippingEligibleProductExists() As Boolean
      Get
        For Each detail As IOrderDetail In Me.Details
          If detail.Subsystem = "INV" AndAlso detail.FulfillStatusCodeString = "N" AndAlso Me.ShipAddressId = detail.ShipAddressId _
            AndAlso (Not detail.Product Is Nothing) AndAlso detail.Product.EligibleForFreeShipping _
            AndAlso detail.IsFreeShipViaCode _
            AndAlso (Not detail.RateCodeItem Is Nothing) AndAlso String.IsNullOrEmpty(detail.RateCodeItem.DefaultShipViaCodeString) Then
            Return True
          End If
        Next
      End Get
    End Property


    ''' <summary>
    ''' An unknown structure code yields False.
    ''' </summary>
    Private Function IsMemberRateStructure(ByVal strRateStrucuture As String) As Boolean
      Dim rateStructure As IRateStructure
      rateStructure = CachedApplicationData.ApplicationDataCache.RateStructure(Me.OrganizationId, _
                                          Me.OrganizationUnitId, strRateStrucuture)

      If Not rateStructure Is Nothing Then
        If (rateStructure.MemberPriceFlag OrElse rateStructure.CanPurchaseMemberProductsFlag) Then
          Return True
        End If
      End If
    End Function
    ''' <summary>
    ''' The loop does not stop at a match. With several order-scoped free-shipping coupons,
    ''' CouponFreeShippingId and CouponCode come from the last accepted line, while each accepted
    ''' line sets its own LineQualifiedForFreeShipping.
    ''' </summary>
    Private Sub SetQualifiedFreeShippingCouponFromDetail()
      For Each detail As IOrderDetail In Me.Details
        If detail.Subsystem = "INV" AndAlso detail.CouponCode.Length > 0 AndAlso (Not detail.Coupon Is Nothing) _
            AndAlso StringsEqual(detail.Coupon.OrderScopeRuleCodeString, "ORDER") _
            AndAlso detail.Coupon.QualifiesForFreeShippingFlag AndAlso Not String.IsNullOrEmpty(detail.Coupon.FreeShippingId) Then
          If Me.SetFreeShippingQualifications("COUPON", detail.Coupon.FreeShippingId) Then
            CouponFreeShippingId = detail.Coupon.FreeShippingId
            detail.LineQualifiedForFreeShipping = detail.IsFreeShipViaCode
            Me.CouponCode = detail.Coupon.CouponCode
          End If
        End If
      Next
    End Sub
    ''' <summary>
    ''' For COUPON or MARKET_CODE, an id is expired if the cache lacks it or its window excludes
    ''' OrderDate. AndAlso binds tighter than OrElse, so the test reads ValidFromDate &gt; OrderDate
    ''' OrElse (ValidToDate set AndAlso ValidToDate &lt; OrderDate). For other types, an id stays
    ''' valid only while it equals the empty-id cache record's id.
    ''' </summary>
    Private Function IsExpiredShippingId(ByVal ExistingFreeShippingId As String) As Boolean
      Dim ExpiredShipping As Boolean = False
      Dim theQualification As IOrderFreeShipping
      If FreeShippingQualificationType.Code = "COUPON" OrElse FreeShippingQualificationType.Code = "MARKET_CODE" Then
        theQualification = CachedApplicationData.ApplicationDataCache.OrderFreeShipping(OrganizationId, OrganizationUnitId, ExistingFreeShippingId)
        If theQualification IsNot Nothing Then
          If theQualification.ValidFromDate > OrderDate OrElse theQualification.ValidToDate <> Date.MinValue AndAlso theQualification.ValidToDate < OrderDate Then
            ExpiredShipping = True
          Else
            ExpiredShipping = False
          End If
        Else
          ExpiredShipping = True
        End If
      Else
        theQualification = CachedApplicationData.ApplicationDataCache.OrderFreeShipping(OrganizationId, OrganizationUnitId, String.Empty)
        If theQualification IsNot Nothing AndAlso theQualification.FreeShippingId = ExistingFreeShippingId Then
          ExpiredShipping = False
        Else
          ExpiredShipping = True
        End If
      End If
      Return ExpiredShipping
    End Function
    ''' <summary>
    ''' Acts only when exactly one record is filled for FreeShippingID; with none or several, the
    ''' detail is untouched. When the criteria fail, the detail takes the ShippingCharge amounts,
    ''' and its calculated amounts are copied from the values left after ResetFreeShippingAmounts.
    ''' </summary>
    Private Sub CalculateUsingExpiredShippingId(ByVal oDetail As IOrderDetail, ByVal oShipping As ShippingCharge)
      Dim FreeShipping As IOrderFreeShippings = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderFreeShippings"), IOrderFreeShippings)
      FreeShipping.Fill(Me.FreeShippingID, OrganizationId, OrganizationUnitId)
      If FreeShipping.Count = 1 Then
        If Me.FreeShippingQualificationCriteriaMet(FreeShipping(0), True) Then
          Me.SetFreeShippingAmounts(oDetail, oShipping, Me.FreeShippingQualificationType.Code, Me.FreeShippingID)
        Else
          oDetail.BaseShipAmount = oShipping.BaseShippingAmount
          oDetail.ActualShipAmount = oShipping.ActualShippingAmount
          Me.ResetFreeShippingAmounts(oDetail)
          oDetail.BaseCalculatedShipAmount = oDetail.BaseShipAmount
          oDetail.ActualCalculatedShipAmount = oDetail.ActualShipAmount
        End If
      End If
    End Sub
#End Region
  End Class
End Namespace
