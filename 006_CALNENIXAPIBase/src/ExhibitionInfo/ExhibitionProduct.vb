' Extends the generated exhibition product with rules that tie its dates, inventory enforcement,
' free badge rule, booth type and booth pricing to the product's type. The date setters keep the
' end date after the start date, and an accepted end date is copied into the refund and
' registration deadlines. SetDefaults acts only when the parent is an IProduct, and then either
' copies settings from the parent exhibition product for a sub-product or applies fixed defaults
' for an EXHIBITION product. OnFillComplete sets which fields are read-only once data is loaded.
' SpaceCredits is loaded once and cached, and a saved sub-product reports its parent's
' BoothRequests.
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace ExhibitionInfo
<Serializable()> _
Public Class ExhibitionProduct
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionProduct

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, Byval context as System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Exhibition Product Properties And Overrides"


    ''' <summary>
    ''' Setting the same start date again is a no-op. Otherwise an end date earlier than the new
    ''' start is pulled forward to equal it, so start on day 10 with end on day 5 leaves both on day
    ''' 10.
    ''' </summary>
    Public Overrides Property StartDate() As Date
        Get
            Return MyBase.StartDate
        End Get
        Set(ByVal value As Date)
            'Do not allow translated source values to trigger the issue
            If MyBase.StartDate = value Then Exit Property
            StringsEqual(MyBase.ProductInfo.ProductTypeCodeString.ToUpper(), "BADGES")
            MyBase.StartDate = value
            ' This writes through MyBase, so unlike the EndDate setter it does not cascade into
            ' LastRefundDate or LastRegistrationDate. It can also leave the end equal to the
            ' start, which the EndDate setter itself would refuse.
            If MyBase.EndDate < value Then MyBase.EndDate = value
        End Set
    End Property


    ''' <summary>
    ''' When the flag is switched off, EnforceInventoryIssue is asserted with True only if the
    ''' product already has exhibition booths; switching it on asserts with False.
    ''' </summary>
    Public Overrides Property EnforceInventoryFlag() As Boolean
        Get
            Return MyBase.EnforceInventoryFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.EnforceInventoryFlag = value
            If MyBase.EnforceInventoryFlag = True Then
                EnforceInventoryIssue.Assert(False, Me)
            Else
                If Me.ProductInfo.ExhibhitionBooths IsNot Nothing AndAlso (Me.ProductInfo.ExhibhitionBooths.Count > 0) Then
                    EnforceInventoryIssue.Assert(True, Me)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null code, or a code without a Code value, leaves FreeBadgePerSquareUnit's read-only state
    ''' as it was. Otherwise the field is unlocked first, so that switching away from BOOTH releases
    ''' a lock left by an earlier BOOTH value. BOOTH then zeroes the field and locks it again.
    ''' </summary>
    Public Overrides Property FreeBadgeRuleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.FreeBadgeRuleCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.FreeBadgeRuleCode = value
            If value Is Nothing Then Exit Property
            If value.Code Is Nothing Then Exit Property
            Me.ReadOnly("FreeBadgePerSquareUnit") = False
            If value.Code = "BOOTH" Then
                Me.FreeBadgePerSquareUnit() = 0
                Me.ReadOnly("FreeBadgePerSquareUnit") = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is accepted only for products whose type is BOOTH. A saved product may change its
    ''' booth type at any time, but a new one may do so only while it has no orders, booth requests
    ''' or exhibition booths. In every other case, including other object states, the value is
    ''' silently ignored.
    ''' </summary>
    Public Overrides Property BoothTypeCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.BoothTypeCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            With Me
                Select Case (.ObjectState)
                    Case BusinessObjectState.Exists
                        If StringsEqual(MyBase.ProductInfo.ProductTypeCodeString.ToUpper(), "BOOTH") Then
                            MyBase.BoothTypeCode = value
                        End If
                    Case BusinessObjectState.IsNew
                        If StringsEqual(MyBase.ProductInfo.ProductTypeCodeString.ToUpper(), "BOOTH") _
                        AndAlso MyBase.ProductInfo.Orders.Count = 0 _
                        AndAlso .BoothRequests.Count = 0 _
                        AndAlso MyBase.ProductInfo.ExhibhitionBooths.Count = 0 Then
                            MyBase.BoothTypeCode = value
                        End If
                End Select
            End With

        End Set
    End Property


    ''' <summary>
    ''' A date on or before StartDate is silently rejected. An accepted end date also overwrites
    ''' LastRefundDate and LastRegistrationDate through MyBase.
    ''' </summary>
    Public Overrides Property EndDate() As Date
        Get
            Return MyBase.EndDate
        End Get
        Set(ByVal value As Date)
            If MyBase.EndDate = value Then Exit Property
            If value <= MyBase.StartDate Then Exit Property
            MyBase.EndDate = value
            MyBase.LastRefundDate = value
            MyBase.LastRegistrationDate = value
        End Set
    End Property

    ''' <summary>
    ''' The check compares StartDate with the currently stored registration date, not with the new
    ''' value. For example, with start on day 5 and stored registration on day 8, any new value
    ''' results in day 5.
    ''' </summary>
    Public Overrides Property LastRegistrationDate() As Date
        Get
            Return MyBase.LastRegistrationDate
        End Get
        Set(ByVal value As Date)
            'Do not allow translated source values to trigger the issue
            If MyBase.LastRegistrationDate = value Then Exit Property
            If MyBase.StartDate < MyBase.LastRegistrationDate Then
                MyBase.LastRegistrationDate = MyBase.StartDate
            Else
                MyBase.LastRegistrationDate = value
            End If
        End Set
    End Property

    Private _SpaceCredits As IExhibitionSpaceCredits
    ''' <summary>
    ''' The collection is built once and cached. A new object gets an empty, unfilled collection,
    ''' and that empty collection is kept for the life of this instance. A saved object loads the
    ''' credits whose show_code or linked_show_code equals this product's code, with the code quoted
    ''' through QuoteString.
    ''' </summary>
    Public Overrides ReadOnly Property SpaceCredits() As IExhibitionSpaceCredits
        Get
            If _SpaceCredits Is Nothing Then
                Dim oSpaceCredits As IExhibitionSpaceCredits = CType(GetCollection(NamespaceEnum.ExhibitionInfo, "ExhibitionSpaceCredits"), IExhibitionSpaceCredits)
                If Not Me.IsNewObjectFlag Then
                    With oSpaceCredits
                        .Filter.Add(New FilterItem("show_code=" + Functions.QuoteString(Me.ProductInfo.ProductCode) + " or linked_show_code=" + Functions.QuoteString(Me.ProductInfo.ProductCode)))
                        .Fill()
                    End With
                End If
                _SpaceCredits = oSpaceCredits
            End If
            Return _SpaceCredits
        End Get
    End Property

    ''' <summary>
    ''' A saved sub-product whose parent has an exhibition product returns the parent's collection,
    ''' so booth requests are held at the parent level; every other case uses this product's own
    ''' collection.
    ''' </summary>
    Public Overrides ReadOnly Property BoothRequests() As IExhibitionBoothRequests
        Get
            If Not Me.IsNewObjectFlag _
            AndAlso Me.ProductInfo IsNot Nothing _
            AndAlso Not Me.ProductInfo.IsParentProduct _
            AndAlso Me.ProductInfo.ParentProductInfo IsNot Nothing _
            AndAlso Me.ProductInfo.ParentProductInfo.ExhibitionProduct IsNot Nothing Then
                Return Me.ProductInfo.ParentProductInfo.ExhibitionProduct.BoothRequests
            End If
            Return MyBase.BoothRequests
        End Get
    End Property

#End Region

#Region "Exhibition Product Methods"

    ''' <summary>
    ''' Expects oProduct.ParentProductInfo.ExhibitionProduct to be present. The dates are written
    ''' through MyBase, so the StartDate, EndDate and LastRegistrationDate setter rules do not
    ''' filter the copied values. A BOOTH sub-product takes the parent's pricing code, while every
    ''' other type is forced to the PRODUCT pricing code.
    ''' </summary>
    Private Sub CopyInformationOnSubProductInsert(oProduct As CALNENIX.API.ProductInfo.IProduct)
        Dim oExhibitionParentProduct As CALNENIX.API.ExhibitionInfo.IExhibitionProduct
        oExhibitionParentProduct = oProduct.ParentProductInfo.ExhibitionProduct

        If MyBase.StartDate <> oExhibitionParentProduct.StartDate Then
            MyBase.StartDate = oExhibitionParentProduct.StartDate
        End If

        If MyBase.EndDate <> oExhibitionParentProduct.EndDate Then
            MyBase.EndDate = oExhibitionParentProduct.EndDate
        End If

        If MyBase.LastRefundDate <> oExhibitionParentProduct.LastRefundDate Then
            MyBase.LastRefundDate = oExhibitionParentProduct.LastRefundDate
        End If
        If MyBase.LastRegistrationDate <> oExhibitionParentProduct.LastRegistrationDate Then
            MyBase.LastRegistrationDate = oExhibitionParentProduct.LastRegistrationDate
        End If
        MyBase.EnforceInventoryFlag = oExhibitionParentProduct.EnforceInventoryFlag
        If StringsEqual(MyBase.ProductInfo.ProductTypeCodeString.ToUpper(), "BOOTH") Then
            MyBase.BoothPricingCode = oExhibitionParentProduct.BoothPricingCode
        Else
            MyBase.BoothPricingCode = oExhibitionParentProduct.BoothPricingCode.List("PRODUCT").ToCodeObject()
        End If
        'Copy product class from parent
        MyBase.ProductInfo.ProductClassCode = MyBase.ProductInfo.ParentProductInfo.ProductClassCode
        CopyPaymentSchedule()
        oExhibitionParentProduct = Nothing
    End Sub

    ''' <summary>
    ''' The product's existing payment schedules and space reduction fees are cleared before the
    ''' parent's items are added, so the sub-product ends up with the parent's items rather than a
    ''' mix of both sets.
    ''' </summary>
    Private Sub CopyPaymentSchedule()
        Dim oProduct As CALNENIX.API.ProductInfo.IProduct
        Dim oPaymentSchedule As CALNENIX.API.ProductInfo.IProductPaymentSchedule
        Dim oSpaceReductionFee As IExhibitionSpaceReductionFee
        oProduct = MyBase.ProductInfo
        If oProduct.PaymentSchedules.Count > 0 Then
            oProduct.PaymentSchedules.RemoveAll()
        End If

        For Each oPaymentSchedule In oProduct.ParentProductInfo.PaymentSchedules
            oProduct.PaymentSchedules.Add(oPaymentSchedule)
        Next

        If oProduct.ExhibitionProduct.SpaceReductionFees.Count > 0 Then
            oProduct.ExhibitionProduct.SpaceReductionFees.RemoveAll()
        End If
        For Each oSpaceReductionFee In oProduct.ParentProductInfo.ExhibitionProduct.SpaceReductionFees
            Me.SpaceReductionFees.Add(oSpaceReductionFee)
        Next
    End Sub

    ''' <summary>
    ''' Runs an exists query against ORDER_DETAIL, matched on org, org unit and product id. The
    ''' result starts as True and changes only on a successful query, so a failed query reports that
    ''' orders exist, which keeps BoothPricingCode locked in OnFillComplete.
    ''' </summary>
    Private Function IsOrderExist() As Boolean
        Dim bExist As Boolean = True
        Dim rqst As New ExistsRequest("ORDER_DETAIL")

        With rqst
            .Tables.Add("ORDER_DETAIL")
            .QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId)
            .QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
            .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId)
        End With

        Dim result As IQueryResult = [Global].App.Execute(rqst)

        If result.Success Then
            bExist = result.DataSet.Tables(0).Rows.Count > 0
        End If
        Return bExist
    End Function
    ''' <summary>
    ''' Does nothing unless the parent is an IProduct. An EXHIBITION product receives fixed
    ''' defaults. A product of another type copies from its parent only when it has a parent
    ''' product. The writes go through MyBase, so the FreeBadgeRuleCode setter's read-only handling
    ''' does not run here.
    ''' </summary>
    Public Overrides Sub SetDefaults()
        If Me.ParentObject Is Nothing Then
            Return
        End If
        Dim oProduct As CALNENIX.API.ProductInfo.IProduct
        If Not TypeOf (Me.ParentObject) Is CALNENIX.API.ProductInfo.IProduct Then
            Return
        End If
        oProduct = CType(Me.ParentObject, CALNENIX.API.ProductInfo.IProduct)

        If Not StringsEqual(oProduct.ProductTypeCodeString, "EXHIBITION") Then
            If Not oProduct.ParentProduct Is Nothing Then

                CopyInformationOnSubProductInsert(oProduct)
            End If
        Else
            MyBase.EnforceInventoryFlag() = False
            MyBase.FreeBadgeRuleCode() = MyBase.FreeBadgeRuleCode.List("BOOTH").ToCodeObject()
            MyBase.BoothPricingCode() = MyBase.BoothPricingCode.List("SQUNIT").ToCodeObject()
        End If
    End Sub

    ''' <summary>
    ''' Each new row starts with zero for points and both minimum free badge counts.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        Me.PointsThisProduct() = 0
        Me.MinFreeBadgesShare = 0
        Me.MinFreeBadgesPrimary = 0
    End Sub
#End Region


    Public Overloads Overrides Sub OnFillComplete()
        DisableNotifyPropertyChange = True
        MyBase.OnFillComplete()
        ' The lock is reapplied after loading because a loaded BOOTH rule does not pass through
        ' the FreeBadgeRuleCode setter.
        If Not FreeBadgeRuleCode Is Nothing AndAlso Not FreeBadgeRuleCodeString Is Nothing Then
            If FreeBadgeRuleCodeString = "BOOTH" Then
                [ReadOnly]("FreeBadgePerSquareUnit") = True
            End If
        End If

        If Not ProductInfo Is Nothing Then
            ' The inventory flag is editable only on EXHIBITION products; sub-products keep the
            ' value copied from their parent.
            [ReadOnly]("EnforceInventoryFlag") = Not StringsEqual(ProductInfo.ProductTypeCodeString, "EXHIBITION")
        End If

        ' A BOOTH product locks its pricing code once any order references it. Any other type can
        ' edit it only when it is an EXHIBITION product, so a BADGES product, or a missing
        ' ProductInfo, leaves the field locked.
        If ProductInfo IsNot Nothing AndAlso StringsEqual(ProductInfo.ProductTypeCodeString, "BOOTH") Then
            [ReadOnly]("BoothPricingCode") = IsOrderExist()
        Else
            [ReadOnly]("BoothPricingCode") = ProductInfo Is Nothing OrElse Not StringsEqual(ProductInfo.ProductTypeCodeString, "EXHIBITION")
        End If
        DisableNotifyPropertyChange = False
    End Sub
End Class
End Namespace
