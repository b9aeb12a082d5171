' Defines the informational issue for a coupon problem on an order line, which needs no user
' response. Its message comes either from the caller or from an InvalidCouponIssueType value. For
' the typed form, the shared Add is the entry point. It checks that the object is an IOrderDetail,
' then builds the issue through the private constructor. Next it copies the customer, subsystem,
' product and coupon date details from the detail into private fields.
' SetMessageForInvalidCouponType then chooses the wording from those fields. Last, Add files the
' issue in the detail's ValidationIssues and removes it again if the stored issue is already
' marked as responded.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    <Serializable()> _
    Public Class InvalidCouponIssue
        Inherits IssueBase
        ''' <summary>
        ''' These fields are filled only by Add, after construction and before
        ''' SetMessageForInvalidCouponType runs. The message reads them, so that order must be kept.
        ''' </summary>
        Private _CustomerName As String
        Private _ProductCode As String
        Private _ParentProduct As String
        Private _Subsystem As String
        Private _EffectiveBeginDate As Date
        Private _EffectiveEndDate As Date

        ''' <summary>
        ''' The constructor is private, so typed issues can only come from Add, which fills the
        ''' fields the message needs. The issue type is passed on to the base constructor.
        ''' </summary>
        Private Sub New(ByVal BusinessObject As IBusinessObject, ByVal IssueType As Enumerations.OrderInfo.InvalidCouponIssueType)
            ''
            ''When this message is used as a warning, the coupon code entered is not added to the order detail. 
            ''Otherwise (default is info message), coupon code entered may be added to the order detail.
            MyBase.New(BusinessObject, IssueType)
            Severity = IssueSeverityEnum.Informational
            ResponseRequired = False
            Caption = "Invalid Coupon Issue"
        End Sub
        ''' <summary>
        ''' This public form lets a caller give its own key and message text, and it skips the typed
        ''' message logic entirely.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal UniqueKey As String, ByVal Message As String)
            MyBase.New(BusinessObject, UniqueKey)
            Severity = IssueSeverityEnum.Informational
            ResponseRequired = False
            Caption = "Invalid Coupon Issue"
            Me.Message = Message
        End Sub
        ''' <summary>
        ''' Each case adds a fixed line, or a line built from the stored fields, to a shared header.
        ''' Any issue type not listed here leaves Message as the base set it.
        ''' </summary>
        Private Sub SetMessageForInvalidCouponType(ByVal IssueType As Enumerations.OrderInfo.InvalidCouponIssueType)
            ' The header is followed by two line breaks, so the specific reason appears as a
            ' separate paragraph under it.
            Dim strMessage As String = "The coupon has the following Issue:" + Common.Functions.NewLine + Common.Functions.NewLine
            Select Case IssueType
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponCodeInvalid
                    Me.Message = strMessage + "Coupon code entered is invalid"
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponAlreadyUsed
                    ' This uses the ship customer's label name, which Add copied from the order
                    ' detail.
                    Me.Message = strMessage + "Coupon has already been utilized by " & _CustomerName
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponExpired
                    Me.Message = strMessage + "This coupon has expired."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CustomerNotOwningCoupon
                    Me.Message = strMessage + _CustomerName + " does not own this coupon"
                Case Enumerations.OrderInfo.InvalidCouponIssueType.InvalidParentProductEntered
                    Me.Message = strMessage + "Coupon not valid for parent product " & _ParentProduct & "."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.InvalidProductCodeEntered
                    Me.Message = strMessage + "Coupon not valid for  product code " & _ProductCode & "."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.InvalidSubSystem
                    Me.Message = strMessage + "Coupon not valid for  " & _Subsystem & " subsystem ."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.InvalidCouponRuleType
                    Me.Message = strMessage + "Invalid coupon rule type defined. Rule type can be either  'Amount'   or  'Percentage' or 'None'. "
                Case Enumerations.OrderInfo.InvalidCouponIssueType.InvalidCouponType
                    Me.Message = strMessage + "Invalid coupon  type defined. Coupon type can either be  'General'  or   'Customer Specific'."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.EarnedCustomerSpecificCouponCannotBeApplied
                    Me.Message = strMessage + "Earned customer specific coupon cannot be applied to the qualifying order. Apply this coupon can be used only to new order."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponLimitForQuantityExceeds
                    Me.Message = strMessage + "The Quanity entered for the line exceeds available coupon limit for the customer."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponInactive
                    Me.Message = strMessage + "This coupon is not Active."
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponIsNotValidForNonMember
                    Me.Message = strMessage + "This coupon is not valid for non member  " & _CustomerName
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponOutOfTimeRange
                    ' The dates are shown in short date form and come from the detail's coupon.
                    ' For example, a coupon effective from 1 March to 31 March reads "This coupon
                    ' is valid between 3/1/… and 3/31/…", depending on the culture.
                    Me.Message = strMessage + "This coupon is valid between  " & _EffectiveBeginDate.ToShortDateString & " and " & _EffectiveEndDate.ToShortDateString
                Case Enumerations.OrderInfo.InvalidCouponIssueType.CouponValidForMembersOnly
                    Me.Message = strMessage + "This coupon is valid for members only."
            End Select
        End Sub
        ''' <summary>
        ''' A Nothing detail gives String.Empty rather than raising an error.
        ''' </summary>
        Public Shared Function GetKey(ByVal oDetail As IBusinessObject, ByVal IssueType As Enumerations.OrderInfo.InvalidCouponIssueType) As String
            ' The enum's numeric value becomes the last key segment. For example, value 3 gives
            ' "<guid>:CALNENIX.API.Base.OrderInfo.InvalidCouponIssue:3".
            Dim typeKey As Integer = IssueType
            If (oDetail IsNot Nothing) Then
                Return String.Format("{0}:{1}:{2}", oDetail.Guid, GetType(InvalidCouponIssue).FullName, typeKey)
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Objects that are Nothing or not an IOrderDetail are silently ignored, and no issue is
        ''' added.
        ''' </summary>
        Public Shared Sub Add(ByVal BusinessObject As IBusinessObject, ByVal IssueType As Enumerations.OrderInfo.InvalidCouponIssueType)
            If BusinessObject IsNot Nothing Then
                If TypeOf BusinessObject Is IOrderDetail Then
                    Dim oDetail As IOrderDetail = BusinessObject
                    If oDetail IsNot Nothing Then
                        Dim oIssue As InvalidCouponIssue
                        Dim strKey As String = InvalidCouponIssue.GetKey(oDetail, IssueType)
                        oIssue = New InvalidCouponIssue(oDetail, IssueType)
                        With oIssue
                            ' oDetail.ShipCustomer and oDetail.Coupon are dereferenced here, so
                            ' both must be set on the detail before Add is called.
                            ._CustomerName = oDetail.ShipCustomer.LabelName
                            ._Subsystem = oDetail.Subsystem
                            ._ParentProduct = oDetail.ParentProduct
                            ._ProductCode = oDetail.ProductCode
                            ._EffectiveBeginDate = oDetail.Coupon.EffectiveBeginDate
                            ._EffectiveEndDate = oDetail.Coupon.EffectiveEndDate
                            ' The message has to be built after all six fields are assigned,
                            ' because several cases read them.
                            .SetMessageForInvalidCouponType(IssueType)

                            CType(oDetail, IBusinessObject).ValidationIssues.Add(CType(oIssue, IIssue))
                        End With

                        ' After adding, the issue stored under the key from GetKey is looked up,
                        ' and if it already shows Responded, it is removed from the detail.
                        If CType(oDetail, IBusinessObject).ValidationIssues.Item(strKey).Responded Then
                            CType(oDetail, IBusinessObject).ValidationIssues.Remove(strKey)
                        End If
                    End If
                End If
            End If
        End Sub

    End Class
End Namespace
